Imports Byd.Connection

Namespace Entity

    ''' <summary>
    ''' お届け先グループマスタ（T070GrpDlivryPlcMst）
    ''' </summary>
    Public Class T070GrpDlivryPlcMst

#Region " メソッド "
        ''' <summary>
        ''' ログイン中の会員・グループのお届け先グループ名を返します（無ければ空文字）。
        ''' </summary>
        ''' <param name="argGroupCd">お届け先グループコード</param>
        Public Shared Function GetTodokeGroupNm(ByVal argGroupCd As String) As String
            ' The group code is trimmed, with Nothing becoming an empty string, and matched only
            ' within the logged-in member and group.
            Dim row As DataRow = FirstRow("SELECT todoke_group_nm FROM T070GrpDlivryPlcMst WHERE com_member_id = :com_member_id" &
                                          " AND login_group_id = :login_group_id AND todoke_group_cd = :todoke_group_cd",
                                          SessionParams("todoke_group_cd", If(argGroupCd, String.Empty).Trim))
            ' No matching row gives an empty string rather than an exception.
            If row Is Nothing Then Return String.Empty
            Return DBHelper.GetString(row("todoke_group_nm"))
        End Function
#End Region

    End Class

End Namespace
