Namespace Entity

    ''' <summary>
    ''' 利用者ログインマスタ（T070UsrLinMst）
    ''' </summary>
    Public Class T070UsrLinMst

#Region " メソッド "
        ''' <summary>
        ''' ログイン中の利用者の行を取得します（無ければ Nothing）。
        ''' </summary>
        Public Shared Function FindByPrimaryKey() As DataRow
            ' SessionParams() must supply com_member_id, com_pc_id, login_group_id and
            ' login_user_id for the four placeholders.
            Return FirstRow("SELECT * FROM T070UsrLinMst WHERE com_member_id = :com_member_id AND com_pc_id = :com_pc_id" &
                            " AND login_group_id = :login_group_id AND login_user_id = :login_user_id", SessionParams())
        End Function
#End Region

    End Class

End Namespace
