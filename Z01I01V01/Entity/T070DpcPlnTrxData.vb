Namespace Entity

    ''' <summary>
    ''' 送り状データの構造（運賃計算で使う）
    ''' </summary>
    Public Class T070DpcPlnTrxData

        ''' <summary>
        ''' ヘッダー部
        ''' </summary>
        Public Property Head As T070DpcPlnTrxHeadData

    End Class

End Namespace
