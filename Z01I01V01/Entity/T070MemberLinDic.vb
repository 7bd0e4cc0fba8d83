Namespace Entity

    ''' <summary>
    ''' 会員別利用者辞書（T070MemberLinDic）
    ''' </summary>
    Public Class T070MemberLinDic

#Region " メソッド "
        ''' <summary>
        ''' 会員・端末・利用者の今日有効な行を取得します（無ければ Nothing）。
        ''' </summary>
        ''' <param name="argComMemberId">会員ID</param>
        ''' <param name="argComPcId">端末ID</param>
        ''' <param name="argLoginUserId">利用者ID</param>
        Public Shared Function GetMemberLinDic(ByVal argComMemberId As String, ByVal argComPcId As String, ByVal argLoginUserId As String) As DataRow
            ' Both ends of the validity range are inclusive because BETWEEN is used, so a row
            ' whose apl_stt_ymd or apl_tmt_ymd equals today still matches. Any other conditions
            ' must all match exactly, and FirstRow supplies only one row even if several rows
            ' qualify.
            Return FirstRow("SELECT * FROM T070MemberLinDic WHERE com_member_id = :com_member_id AND com_pc_id = :com_pc_id" &
                            " AND login_user_id = :login_user_id AND :today BETWEEN apl_stt_ymd AND apl_tmt_ymd",
                            "com_member_id", argComMemberId, "com_pc_id", argComPcId, "login_user_id", argLoginUserId,
                            "today", TodayNumber())
        End Function
#End Region

    End Class

End Namespace
