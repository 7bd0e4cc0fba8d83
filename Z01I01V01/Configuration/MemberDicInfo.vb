Namespace Configuration

    ''' <summary>
    ''' ログイン中の会員の会員辞書情報（T070MemberDic）
    ''' </summary>
    Public Class MemberDicInfo

        ''' <summary>環境区分（"0"：本番。会員辞書に行がないときは空文字）</summary>
        Public Property env_kbn As String = String.Empty

    End Class

End Namespace
