Namespace Entity

    ''' <summary>
    ''' 会員取扱場所連携辞書（T070MemberHndlngPlcLnkageDic）
    ''' </summary>
    ''' <remarks>
    ''' 1行が出荷元（syu_com_member_id, syu_com_pc_id, syu_login_user_id）と出荷先（com_member_id, com_pc_id,
    ''' login_user_id）の組。一覧は VALUE_MEMBER（会員,端末,利用者 をトリムしてカンマ区切り）と DISPLAY_MEMBER（利用者名）。
    ''' </remarks>
    Public Class T070MemberHndlngPlcLnkageDic

        ''' <summary>出荷元の列の接頭辞</summary>
        Private Const MOTO As String = "syu_"
        ''' <summary>出荷先の列の接頭辞</summary>
        Private Const SAKI As String = ""

#Region " メソッド "
        ''' <summary>
        ''' ログイン中の利用者が出荷元または出荷先として連携を持つか返します。
        ''' </summary>
        Public Shared Function CheckRecordAll() As Boolean
            ' Runs the same query as GetSakiMemberUserList and only checks for any row, so a link
            ' counts only while today falls within its valid period.
            Return GetList({SAKI}, SAKI, "(" & Mine(MOTO) & " OR " & Mine(SAKI) & ")").Rows.Count > 0
        End Function

        ''' <summary>
        ''' ログイン中の利用者に関係する出荷先の一覧を取得します（自分が出荷先の行も含む）。
        ''' </summary>
        Public Shared Function GetSakiMemberUserList() As DataTable
            ' VALUE_MEMBER uses the destination side only, and DISTINCT merges several links to
            ' the same destination into one entry.
            Return GetList({SAKI}, SAKI, "(" & Mine(MOTO) & " OR " & Mine(SAKI) & ")")
        End Function

        ''' <summary>
        ''' ログイン中の利用者の出荷元の一覧を取得します。
        ''' </summary>
        ''' <param name="argIncludeSelf">True：自分が出荷元の行も含む</param>
        Public Shared Function GetMotoMemberUserList(ByVal argIncludeSelf As Boolean) As DataTable
            ' Without argIncludeSelf only links where the user is the destination are read, giving
            ' the users who ship to them.
            Return GetList({MOTO}, MOTO, If(argIncludeSelf, "(" & Mine(SAKI) & " OR " & Mine(MOTO) & ")", Mine(SAKI)))
        End Function

        ''' <summary>
        ''' 出荷元・出荷先の組（6項目）と出荷元の利用者名の一覧を取得します。
        ''' </summary>
        ''' <param name="argSyukaSakiUser">True：自分が出荷先の組、False：自分が出荷元の組</param>
        Public Shared Function GetBaseMemberUserList(ByVal argSyukaSakiUser As Boolean) As DataTable
            ' VALUE_MEMBER holds six values, source member, PC and user followed by destination
            ' member, PC and user, while the name comes from the source side.
            Return GetList({MOTO, SAKI}, MOTO, Mine(If(argSyukaSakiUser, SAKI, MOTO)))
        End Function

        ''' <summary>
        ''' 出荷元・出荷先の組（6項目）と出荷先の利用者名の一覧を取得します。
        ''' </summary>
        ''' <param name="argSyukaSakiUser">True：自分が出荷先の組、False：自分が出荷元の組</param>
        Public Shared Function GetEntryMemberUserList(ByVal argSyukaSakiUser As Boolean) As DataTable
            ' Same rows as GetBaseMemberUserList, but named after the destination user.
            Return GetList({MOTO, SAKI}, SAKI, Mine(If(argSyukaSakiUser, SAKI, MOTO)))
        End Function
#End Region

#Region " Private処理 "
        ''' <summary>
        ''' 今日有効な連携から VALUE_MEMBER / DISPLAY_MEMBER の一覧を作ります。
        ''' </summary>
        ''' <param name="argValueSides">VALUE_MEMBER に並べる側（接頭辞）</param>
        ''' <param name="argNameSide">DISPLAY_MEMBER に名前を出す側（接頭辞）</param>
        ''' <param name="argWhere">行の条件</param>
        Private Shared Function GetList(ByVal argValueSides() As String, ByVal argNameSide As String, ByVal argWhere As String) As DataTable
            ' With {"syu_"} this gives "rtrim(l.syu_com_member_id), rtrim(l.syu_com_pc_id),
            ' rtrim(l.syu_login_user_id)"; the empty destination prefix gives the plain column
            ' names.
            Dim values As String = String.Join(", ", argValueSides.Select(
                Function(p) String.Format("rtrim(l.{0}com_member_id), rtrim(l.{0}com_pc_id), rtrim(l.{0}login_user_id)", p)))
            ' The name falls back to the trimmed user id when T070UsrLinMst has no match, BETWEEN
            ' includes both the start and the end date, and ORDER BY 1 sorts by VALUE_MEMBER.
            Dim sql As String = String.Format(
                "SELECT DISTINCT concat_ws(',', {0}) AS ""VALUE_MEMBER""," &
                " coalesce((SELECT max(u.login_user_name) FROM T070UsrLinMst u WHERE u.com_member_id = l.{1}com_member_id" &
                " AND u.com_pc_id = l.{1}com_pc_id AND u.login_user_id = l.{1}login_user_id), rtrim(l.{1}login_user_id))" &
                " AS ""DISPLAY_MEMBER"" FROM T070MemberHndlngPlcLnkageDic l" &
                " WHERE :today BETWEEN l.apl_stt_ymd AND l.apl_tmt_ymd AND {2} ORDER BY 1", values, argNameSide, argWhere)
            ' :today is compared against apl_stt_ymd and apl_tmt_ymd, so its form has to match
            ' those columns.
            Return Query(sql, SessionParams("today", TodayNumber()))
        End Function

        ''' <summary>
        ''' その側がログイン中の会員・端末・利用者である条件
        ''' </summary>
        Private Shared Function Mine(ByVal argSide As String) As String
            ' The placeholders have the same names on either side, so Mine(MOTO) tests the syu_
            ' columns and Mine(SAKI) the plain columns against the same logged-in values.
            Return String.Format("(l.{0}com_member_id = :com_member_id AND l.{0}com_pc_id = :com_pc_id" &
                                 " AND l.{0}login_user_id = :login_user_id)", argSide)
        End Function
#End Region

    End Class

End Namespace
