Namespace Entity

    ''' <summary>
    ''' 会員辞書（T070MemberDic）
    ''' </summary>
    ''' <remarks>env_kbn '0' が本番環境（センター連携あり）。</remarks>
    Public Class T070MemberDic

#Region " メソッド "
        ''' <summary>
        ''' ログイン中の会員・端末の行を取得します（無ければ Nothing）。
        ''' </summary>
        Public Shared Function GetCurrentComMemberInfo() As DataRow
            ' The query has no ORDER BY, so if several rows matched, this SQL does not fix which
            ' one comes first.
            Return FirstRow("SELECT * FROM T070MemberDic WHERE com_member_id = :com_member_id AND com_pc_id = :com_pc_id",
                            SessionParams())
        End Function
#End Region

    End Class

End Namespace
