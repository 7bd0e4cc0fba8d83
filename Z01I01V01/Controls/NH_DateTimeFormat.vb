Namespace Controls

    ''' <summary>
    ''' 日付入力の書式
    ''' </summary>
    Public Enum NH_DateTimeFormat
        ''' <summary>年月日（入力 yyyyMMdd、表示 yyyy/MM/dd）</summary>
        YYYYMMDD = 0
    End Enum

End Namespace
