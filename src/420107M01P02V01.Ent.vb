Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports Byd.Connection
Imports System.Globalization
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports CenterInterface

''' <summary>
''' Reads waybill records from the three joined T070DpcPlnTrxHer tables and T070DpcPlnTrxBDw,
''' deletes, recovers and renumbers them, fills drop-downs, and recalculates freight for a batch of
''' records. Reads build a string of ' AND ...' conjuncts, pass it to GetT070DpcPlnTrxHerData1, 2
''' and 3, and merge their results on the primary_key column so each record ends up as one row.
''' Group operations (LogicDelete and PhysicalDelete when a group number is given, and
''' UpdateSyuyakuData) first ask GetSyuyakuData for the group's kanri_no values and then update
''' those rows together. The freight batch needs its kanri_no values staged in T070WrkTblFwdDat for
''' this machine under process id '420107M01P02V01_Unchin', which UpdateT070WrkTblFwdDat can write;
''' UnchinUpdate then resets the Shared caches and sends each row through CalculateYuPackUnchin or
''' CalculateYubinUnchin and UpdateTable. The Shared fields are class-wide, so every instance and
''' caller sees one set of caches.
''' </summary>
Public Class UnchinPrintEntity
    Inherits T070DpcPlnTrxHer

    ''' <summary>
    ''' Created afresh at the start of each UnchinUpdate run and used only by CalculateYuPackUnchin,
    ''' which picks one of its GetDaibikiKbn lookups by input_kbn; it is Nothing until UnchinUpdate
    ''' has run once.
    ''' </summary>
    Private Shared m_BizEx As Biz.BizCommonEx
    ''' <summary>
    ''' Result cache for ゆうパック freight, keyed by the string from YupackUnchinParameterToString.
    ''' UnchinUpdate sets it to Nothing so each batch starts empty, and CalculateYuPackUnchin
    ''' creates it on first use; NG results are cached too, so rows with identical parameters share
    ''' one result object without a second calculator call.
    ''' </summary>
    Private Shared m_hUnchinParamYupack As Hashtable = Nothing
    ''' <summary>
    ''' The same kind of cache for the other mail types, keyed by YubinUnchinParameterToString. Its
    ''' Nothing state also tells CalculateYubinUnchin to reload m_Atsusa, so resetting this field in
    ''' UnchinUpdate is what refreshes that code list for each batch.
    ''' </summary>
    Private Shared m_hUnchinParamYubin As Hashtable = Nothing
    ''' <summary>
    ''' Rows of code list "65"; CalculateYubinUnchin searches them for CODE_NO equal to size_kbn and
    ''' uses CONSTANT01 as atsusa_sbt, for yubin_sbt "9" only.
    ''' </summary>
    Private Shared m_Atsusa As DataTable = Nothing
    ''' <summary>
    ''' Cache of T021Office rows keyed "fd_LbrCorCod|fd_LbrOBsCod". Only found rows are stored, so a
    ''' pair with no office row is queried again for each record that uses it.
    ''' </summary>
    Private Shared m_OfficeData As Hashtable = Nothing
    ''' <summary>
    ''' Cache of T070PrtLblCnfMst rows keyed by print_no, read for the yobi9_kbn flag on
    ''' cash-on-delivery ゆうパック. As with m_OfficeData, a print_no with no row is not stored and is
    ''' queried again next time.
    ''' </summary>
    Private Shared m_PrintNoData As Hashtable = Nothing
    ''' <summary>
    ''' Cache from delivery postal code to the BEsPrvMilBoxDiv value read through
    ''' T021PostalCodeList; codes that return no row are not stored.
    ''' </summary>
    Private Shared m_JigyoshoShishobakoKbn As Hashtable = Nothing
    ''' <summary>
    ''' Set only by GetT070DpcPlnTrxHerData in mode 2 from T070MemberLinDic.GetMemberLinDic; being
    ''' Shared, the last loaded row stays visible after that call returns.
    ''' </summary>
    Private Shared m_RpsSitenrenkei As DataRow = Nothing
    ''' <summary>
    ''' The siten_ren_kahi_kbn of m_RpsSitenrenkei as text; "1" and "2" decide which
    ''' syuka_renkei_kbn value the mode-2 search admits.
    ''' </summary>
    Private Shared m_RpsSitenrenkei_kbn As String = String.Empty

    ''' <summary>
    ''' 送り状データ取得処理
    ''' </summary>
    ''' <param name="condition">検索条件</param>
    ''' <returns>送り状データ一覧を格納したDataTable</returns>
    ''' <remarks>送り状データ一覧を取得する</remarks>
    Public Function GetT070DpcPlnTrxHerData(ByVal condition As DataTable, ByVal argStartMode As Integer) As DataTable
        ' Only the first row of condition is read; each filled column adds an ' AND ...' conjunct
        ' to strQuery, with no leading WHERE. That string plus an ORDER BY goes to
        ' GetT070DpcPlnTrxHerData1, 2 and 3, the bare conjuncts go to
        ' T070DpcPlnTrxBDw.GetT070DpcPlnTrxBDwData_Disp, and the four results are merged on
        ' primary_key into dtsData1, whose rows are then normalised for the grid.
        Dim row As DataRow = Nothing
        Dim strQuery As New StringBuilder
        Dim dtsData1 As DataTable
        Dim dtsData2 As DataTable
        Dim dtsData3 As DataTable
        Dim dtsUnsou As DataTable

        Dim dtsHaiStatus As DataTable

        ' Code list "34" becomes a lookup from CODE_NO to the display text in CONSTANT01; the loop
        ' near the end uses it to turn the two delivery-status code columns into hai_status.
        dtsHaiStatus = Entity.T070SigStgMst.GetCodeList("34")

        Dim hshHaiStatus As Hashtable
        hshHaiStatus = Nothing
        Dim strHaiStatusKey As String
        If Not dtsHaiStatus Is Nothing Then
            If dtsHaiStatus.Rows.Count > 0 Then
                hshHaiStatus = New Hashtable
                For Each dr As DataRow In dtsHaiStatus.Rows
                    strHaiStatusKey = Core.ReplaceNullValueAsString(dr.Item("CODE_NO"), String.Empty).Trim
                    ' Keys and values are trimmed first, and Hashtable.Add throws if two rows
                    ' share the same trimmed CODE_NO.
                    hshHaiStatus.Add(strHaiStatusKey, Core.ReplaceNullValueAsString(dr.Item("CONSTANT01"), String.Empty).Trim)
                Next
            End If
        End If

        ' Any further rows of condition are ignored; all criteria are read from this single row.
        If condition.Rows.Count > 0 Then

            row = condition(0)
        End If

        '共通部


        strQuery.Append(" AND T070DpcPlnTrxHer_1.com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))

        ' Member and login group come from SystemContext and are appended unconditionally, ahead
        ' of every optional criterion, so they restrict every search.
        strQuery.Append(" AND T070DpcPlnTrxHer_1.login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))

        'ログインID
        If Not String.IsNullOrEmpty(row.Item("login_user_id").ToString) Then
            ' Each optional criterion below follows the same rule: an empty value or DBNull (whose
            ' ToString is "") adds nothing, so a blank field means no restriction on that column.
            strQuery.AppendLine(" AND T070DpcPlnTrxHer_1.login_user_id = " & SqlHelper.GetSqlCharForString(row.Item("login_user_id")))
        End If

        '印字No
        If Not String.IsNullOrEmpty(row.Item("print_no").ToString.Trim) Then
            ' The emptiness test trims print_no, so a value of only spaces is skipped, but a
            ' non-blank value is compared as given, untrimmed.
            strQuery.AppendLine(" AND print_no = " & SqlHelper.GetSqlCharForString(row.Item("print_no")))
        End If

        '配送予定日 From
        If Not String.IsNullOrEmpty(row.Item("haisoyoteidd_ymd_fr").ToString) Then
            ' From/To pairs are inclusive bounds compared against the quoted text from
            ' GetSqlCharForString; either side may be given alone, leaving the range open at the
            ' other end.
            strQuery.AppendLine(" AND haisoyoteidd_ymd >= " & SqlHelper.GetSqlCharForString(row.Item("haisoyoteidd_ymd_fr")))
        End If

        '配送予定日 To
        If Not String.IsNullOrEmpty(row.Item("haisoyoteidd_ymd_to").ToString) Then
            strQuery.AppendLine(" AND haisoyoteidd_ymd <= " & SqlHelper.GetSqlCharForString(row.Item("haisoyoteidd_ymd_to")))
        End If

        '出荷期限日 From
        If Not String.IsNullOrEmpty(row.Item("syukka_kigen_ymd_fr").ToString) Then
            strQuery.AppendLine(" AND syukka_kigen_ymd >= " & SqlHelper.GetSqlCharForString(row.Item("syukka_kigen_ymd_fr")))
        End If

        '出荷期限日 To
        If Not String.IsNullOrEmpty(row.Item("syukka_kigen_ymd_to").ToString) Then
            strQuery.AppendLine(" AND syukka_kigen_ymd <= " & SqlHelper.GetSqlCharForString(row.Item("syukka_kigen_ymd_to")))
        End If

        '到着期限日 From
        If Not String.IsNullOrEmpty(row.Item("tochaku_kigen_ymd_fr").ToString) Then
            strQuery.AppendLine(" AND tochaku_kigen_ymd >= " & SqlHelper.GetSqlCharForString(row.Item("tochaku_kigen_ymd_fr")))
        End If

        '到着期限日 To
        If Not String.IsNullOrEmpty(row.Item("tochaku_kigen_ymd_to").ToString) Then
            strQuery.AppendLine(" AND tochaku_kigen_ymd <= " & SqlHelper.GetSqlCharForString(row.Item("tochaku_kigen_ymd_to")))
        End If

        '登録日 from
        If Not String.IsNullOrEmpty(row.Item("toroku_ymd_fr").ToString) Then
            If SystemContext.SysInfo.SQLType = EnumSQLType.AccessDataBase Then
                ' Access compares toroku_ymd through format(...,'yyyy/mm/dd'), so the bound is
                ' compared as day text in that slash form.
                strQuery.AppendLine(" AND format(T070DpcPlnTrxHer_3.toroku_ymd,'yyyy/mm/dd') >= " & SqlHelper.GetSqlCharForString(row.Item("toroku_ymd_fr").ToString))
            Else
                ' SQL Server compares the column directly against the quoted bound.
                strQuery.AppendLine(" AND T070DpcPlnTrxHer_3.toroku_ymd >= " & SqlHelper.GetSqlCharForString(row.Item("toroku_ymd_fr").ToString))
            End If
        End If

        '登録日 to
        If Not String.IsNullOrEmpty(row.Item("toroku_ymd_to").ToString) Then
            If SystemContext.SysInfo.SQLType = EnumSQLType.AccessDataBase Then
                strQuery.AppendLine(" AND format(T070DpcPlnTrxHer_3.toroku_ymd,'yyyy/mm/dd') <= " & SqlHelper.GetSqlCharForString(row.Item("toroku_ymd_to").ToString))
            Else
                ' On SQL Server toroku_ymd can carry a time, so the To bound is extended with '
                ' 23:59:59'; without it, records stamped after midnight of the To day would fall
                ' outside the range. Access needs no suffix because it compares the formatted day
                ' only.
                strQuery.AppendLine(" AND T070DpcPlnTrxHer_3.toroku_ymd <= " & SqlHelper.GetSqlCharForString(row.Item("toroku_ymd_to").ToString & " 23:59:59"))
            End If
        End If

        '追跡No
        If Not String.IsNullOrEmpty(row.Item("tsuiseki_no").ToString) Then
            ' Tracking number is a prefix match: 'AB1' finds 'AB123'. The text is placed between
            ' literal quotes here, so it goes through ConvertSingleQuot instead of
            ' GetSqlCharForString.
            strQuery.AppendLine(" AND tsuiseki_no LIKE '" & SqlHelper.ConvertSingleQuot(row.Item("tsuiseki_no").ToString) & "%'")
        End If

        'お客様管理No
        If Not String.IsNullOrEmpty(row.Item("okyakusama_kanri_no").ToString) Then
            strQuery.AppendLine(" AND okyakusama_kanri_no = " & SqlHelper.GetSqlCharForString(row.Item("okyakusama_kanri_no")))
        End If

        '内容品１
        If Not String.IsNullOrEmpty(row.Item("shohin_nm").ToString) Then
            ' Matches records having at least one T070DpcPlnTrxBDw row whose shohin_nm contains
            ' the text. Inside the subquery the unqualified columns resolve to T070DpcPlnTrxBDw,
            ' so each line pairs it with the outer T070DpcPlnTrxHer_1 on member, PC, group, user
            ' and kanri_no.
            strQuery.AppendLine(" AND EXISTS ( ")
            strQuery.AppendLine(" SELECT '1' FROM T070DpcPlnTrxBDw ")
            strQuery.AppendLine(" WHERE 1=1 ")
            strQuery.AppendLine(" AND T070DpcPlnTrxHer_1.com_member_id = com_member_id ")
            strQuery.AppendLine(" AND T070DpcPlnTrxHer_1.com_pc_id = com_pc_id ")
            strQuery.AppendLine(" AND T070DpcPlnTrxHer_1.login_group_id = login_group_id ")
            strQuery.AppendLine(" AND T070DpcPlnTrxHer_1.login_user_id = login_user_id ")
            strQuery.AppendLine(" AND T070DpcPlnTrxHer_1.kanri_no = kanri_no ")
            strQuery.AppendLine(" AND shohin_nm LIKE '%" & SqlHelper.ConvertSingleQuot(row.Item("shohin_nm").ToString) & "%'")
            strQuery.AppendLine(" ) ")
        End If

        '集荷時後場先
        '集荷先電話
        If Not String.IsNullOrEmpty(row.Item("syuka_kokyaku_tel").ToString) Then
            If SystemContext.SysInfo.SQLType = EnumSQLType.AccessDataBase Then
                ' Access wraps the column in IIF(ISNULL(...)) and SQL Server in ISNULL(...,'') so
                ' a NULL phone is compared as '' instead of yielding NULL.
                strQuery.AppendLine(" AND ( IIF(ISNULL(syuka_kokyaku_tel),'', syuka_kokyaku_tel) LIKE " & SqlHelper.GetSqlCharForString("%" + row.Item("syuka_kokyaku_tel") + "%"))
            ElseIf SystemContext.SysInfo.SQLType = EnumSQLType.MSSQLServer Then
                strQuery.AppendLine(" AND ( ISNULL(syuka_kokyaku_tel,'') LIKE " & SqlHelper.GetSqlCharForString("%" + row.Item("syuka_kokyaku_tel") + "%"))
            End If
        End If


        '差出人電話
        If Not String.IsNullOrEmpty(row.Item("goirai_kokyaku_tel").ToString) Then
            ' A sender phone opens the group only when no pickup phone was given; otherwise the
            ' pickup fragment has already opened it.
            If String.IsNullOrEmpty(row.Item("syuka_kokyaku_tel").ToString) Then
                strQuery.Append(" AND (")
            Else
                strQuery.Append(" OR ")
            End If
            If SystemContext.SysInfo.SQLType = EnumSQLType.AccessDataBase Then
                strQuery.AppendLine(" IIF(ISNULL(goirai_kokyaku_tel),'', goirai_kokyaku_tel) LIKE " & SqlHelper.GetSqlCharForString("%" + row.Item("goirai_kokyaku_tel") + "%"))
            ElseIf SystemContext.SysInfo.SQLType = EnumSQLType.MSSQLServer Then
                strQuery.AppendLine(" ISNULL(goirai_kokyaku_tel,'') LIKE " & SqlHelper.GetSqlCharForString("%" + row.Item("goirai_kokyaku_tel") + "%"))
            End If
        End If

        'お届先電話
        If Not String.IsNullOrEmpty(row.Item("todoke_kokyaku_tel").ToString) Then
            ' Concatenating the two earlier criteria tests that neither was given: the delivery
            ' phone opens the group only when both are empty.
            If String.IsNullOrEmpty(row.Item("syuka_kokyaku_tel").ToString + row.Item("goirai_kokyaku_tel").ToString) Then
                strQuery.Append(" AND (")
            Else
                strQuery.Append(" OR ")
            End If
            If SystemContext.SysInfo.SQLType = EnumSQLType.AccessDataBase Then
                strQuery.AppendLine(" IIF(ISNULL(todoke_kokyaku_tel),'', todoke_kokyaku_tel) LIKE " & SqlHelper.GetSqlCharForString("%" + row.Item("todoke_kokyaku_tel") + "%"))
            ElseIf SystemContext.SysInfo.SQLType = EnumSQLType.MSSQLServer Then
                strQuery.AppendLine(" ISNULL(todoke_kokyaku_tel,'') LIKE " & SqlHelper.GetSqlCharForString("%" + row.Item("todoke_kokyaku_tel") + "%"))
            End If
        End If
        ' Closes the parenthesis when any of the three phones was given, matching the single
        ' opening made above.
        If Not String.IsNullOrEmpty(row.Item("syuka_kokyaku_tel").ToString + row.Item("goirai_kokyaku_tel").ToString + row.Item("todoke_kokyaku_tel").ToString) Then
            strQuery.Append(" ) ")
        End If


        '集荷先名
        If Not String.IsNullOrEmpty(row.Item("syuka_kokyaku_nm").ToString) Then
            ' Names, addresses, zips and mail follow the same open/OR/close pattern as phones.
            ' Name parts 1 and 2 are joined with NULL turned into '' first, because in SQL Server
            ' NULL plus text is NULL and would hide a match on the other part.
            If SystemContext.SysInfo.SQLType = EnumSQLType.MSSQLServer Then
                strQuery.AppendLine(" AND (isnull(syuka_kokyaku1_nm,'') + isnull(syuka_kokyaku2_nm,'') LIKE '%" & SqlHelper.ConvertSingleQuot(row.Item("syuka_kokyaku_nm").ToString) & "%'")
            Else
                strQuery.AppendLine(" AND (IIf(syuka_kokyaku1_nm Is Null,'',syuka_kokyaku1_nm) + IIf(syuka_kokyaku2_nm Is Null,'',syuka_kokyaku2_nm) LIKE '%" & SqlHelper.ConvertSingleQuot(row.Item("syuka_kokyaku_nm").ToString) & "%'")
            End If
        End If

        '差出人名
        If Not String.IsNullOrEmpty(row.Item("goirai_kokyaku_nm").ToString) Then
            ' Opens the name group only when no pickup name opened it.
            If String.IsNullOrEmpty(row.Item("syuka_kokyaku_nm").ToString) Then
                strQuery.Append(" AND (")
            Else
                strQuery.Append(" OR ")
            End If
            If SystemContext.SysInfo.SQLType = EnumSQLType.MSSQLServer Then
                strQuery.AppendLine(" isnull(goirai_kokyaku1_nm,'') + isnull(goirai_kokyaku2_nm,'') LIKE '%" & SqlHelper.ConvertSingleQuot(row.Item("goirai_kokyaku_nm").ToString) & "%'")
            Else
                strQuery.AppendLine(" IIf(goirai_kokyaku1_nm Is Null,'',goirai_kokyaku1_nm) + IIf(goirai_kokyaku2_nm Is Null,'',goirai_kokyaku2_nm) LIKE '%" & SqlHelper.ConvertSingleQuot(row.Item("goirai_kokyaku_nm").ToString) & "%'")
            End If
        End If

        'お届先名
        If Not String.IsNullOrEmpty(row.Item("todoke_kokyaku_nm").ToString) Then
            ' Opens the name group only when both earlier name criteria are empty.
            If String.IsNullOrEmpty(row.Item("syuka_kokyaku_nm").ToString + row.Item("goirai_kokyaku_nm").ToString) Then
                strQuery.Append(" AND (")
            Else
                strQuery.Append(" OR ")
            End If
            If SystemContext.SysInfo.SQLType = EnumSQLType.MSSQLServer Then
                strQuery.AppendLine(" isnull(todoke_kokyaku1_nm,'') + isnull(todoke_kokyaku2_nm,'') LIKE '%" & SqlHelper.ConvertSingleQuot(row.Item("todoke_kokyaku_nm").ToString) & "%'")
            Else
                strQuery.AppendLine(" IIf(todoke_kokyaku1_nm Is Null,'',todoke_kokyaku1_nm) + IIf(todoke_kokyaku2_nm Is Null,'',todoke_kokyaku2_nm) LIKE '%" & SqlHelper.ConvertSingleQuot(row.Item("todoke_kokyaku_nm").ToString) & "%'")
            End If
        End If
        ' One closing parenthesis for the name group whenever any name criterion was given.
        If Not String.IsNullOrEmpty(row.Item("syuka_kokyaku_nm").ToString + row.Item("goirai_kokyaku_nm").ToString + row.Item("todoke_kokyaku_nm").ToString) Then
            strQuery.Append(" ) ")
        End If

        '削除区分
        If Not String.IsNullOrEmpty(row.Item("del_kbn").ToString) Then
            ' del_kbn is an equality filter on the given value; left blank, deleted and live rows
            ' are both returned.
            strQuery.AppendLine(" AND del_kbn = " & SqlHelper.GetSqlCharForString(row.Item("del_kbn")))
        End If


        '集荷先住所１～３
        If Not String.IsNullOrEmpty(row.Item("syuka_kokyaku_adr").ToString) Then
            If SystemContext.SysInfo.SQLType = EnumSQLType.MSSQLServer Then
                strQuery.AppendLine(" AND (isnull(syuka_kokyaku_adr1,'') + isnull(syuka_kokyaku_adr2,'') + isnull(syuka_kokyaku_adr3,'') LIKE '%" & SqlHelper.ConvertSingleQuot(row.Item("syuka_kokyaku_adr").ToString) & "%'")
            Else
                strQuery.AppendLine(" AND (IIf(syuka_kokyaku_adr1 Is Null,'',syuka_kokyaku_adr1) + IIf(syuka_kokyaku_adr2 Is Null,'',syuka_kokyaku_adr2) + IIf(syuka_kokyaku_adr3 Is Null,'',syuka_kokyaku_adr3) LIKE '%" & SqlHelper.ConvertSingleQuot(row.Item("syuka_kokyaku_adr").ToString) & "%'")
            End If
        End If

        '差出人住所１～３
        If Not String.IsNullOrEmpty(row.Item("goirai_kokyaku_adr").ToString) Then
            ' Opens the address group only when the pickup address did not.
            If String.IsNullOrEmpty(row.Item("syuka_kokyaku_adr").ToString) Then
                strQuery.Append(" AND (")
            Else
                strQuery.Append(" OR ")
            End If
            If SystemContext.SysInfo.SQLType = EnumSQLType.MSSQLServer Then
                strQuery.AppendLine(" isnull(goirai_kokyaku_adr1,'') + isnull(goirai_kokyaku_adr2,'') + isnull(goirai_kokyaku_adr3,'') LIKE '%" & SqlHelper.ConvertSingleQuot(row.Item("goirai_kokyaku_adr").ToString) & "%'")
            Else
                strQuery.AppendLine(" IIf(goirai_kokyaku_adr1 Is Null,'',goirai_kokyaku_adr1) + IIf(goirai_kokyaku_adr2 Is Null,'',goirai_kokyaku_adr2) + IIf(goirai_kokyaku_adr3 Is Null,'',goirai_kokyaku_adr3) LIKE '%" & SqlHelper.ConvertSingleQuot(row.Item("goirai_kokyaku_adr").ToString) & "%'")
            End If
        End If

        'お届先住所１～３
        If Not String.IsNullOrEmpty(row.Item("todoke_kokyaku_adr").ToString) Then
            ' Opens the address group only when neither earlier address criterion was given.
            If String.IsNullOrEmpty(row.Item("syuka_kokyaku_adr").ToString + row.Item("goirai_kokyaku_adr").ToString) Then
                strQuery.Append(" AND (")
            Else
                strQuery.Append(" OR ")
            End If
            If SystemContext.SysInfo.SQLType = EnumSQLType.MSSQLServer Then
                strQuery.AppendLine(" isnull(todoke_kokyaku_adr1,'') + isnull(todoke_kokyaku_adr2,'') + isnull(todoke_kokyaku_adr3,'') LIKE '%" & SqlHelper.ConvertSingleQuot(row.Item("todoke_kokyaku_adr").ToString) & "%'")
            Else
                strQuery.AppendLine(" IIf(todoke_kokyaku_adr1 Is Null,'',todoke_kokyaku_adr1) + IIf(todoke_kokyaku_adr2 Is Null,'',todoke_kokyaku_adr2) + IIf(todoke_kokyaku_adr3 Is Null,'',todoke_kokyaku_adr3) LIKE '%" & SqlHelper.ConvertSingleQuot(row.Item("todoke_kokyaku_adr").ToString) & "%'")
            End If
        End If
        ' Closes the address group when any address criterion was given.
        If Not String.IsNullOrEmpty(row.Item("syuka_kokyaku_adr").ToString + row.Item("goirai_kokyaku_adr").ToString + row.Item("todoke_kokyaku_adr").ToString) Then
            strQuery.Append(" ) ")
        End If

        '集荷先郵便
        If Not String.IsNullOrEmpty(row.Item("syuka_kokyaku_zip").ToString) Then
            ' Zip criteria are prefix matches, so '100' finds every code starting with it; the
            ' pickup zip opens its own group here.
            strQuery.AppendLine(" AND (syuka_kokyaku_zip LIKE '" & SqlHelper.ConvertSingleQuot(row.Item("syuka_kokyaku_zip").ToString) & "%'")
        End If

        '差出人郵便
        If Not String.IsNullOrEmpty(row.Item("goirai_kokyaku_zip").ToString) Then
            ' The sender zip opens the group only when no pickup zip did.
            If String.IsNullOrEmpty(row.Item("syuka_kokyaku_zip").ToString) Then
                strQuery.Append(" AND (")
            Else
                strQuery.Append(" OR ")
            End If
            ' No leading space is needed because both ' AND (' and ' OR ' already end with one.
            strQuery.AppendLine("goirai_kokyaku_zip LIKE '" & SqlHelper.ConvertSingleQuot(row.Item("goirai_kokyaku_zip").ToString) & "%'")

        End If

        'お届先郵便
        If Not String.IsNullOrEmpty(row.Item("todoke_kokyaku_zip").ToString) Then
            ' The delivery zip opens the group only when both earlier zips are empty.
            If String.IsNullOrEmpty(row.Item("syuka_kokyaku_zip").ToString + row.Item("goirai_kokyaku_zip").ToString) Then
                strQuery.Append(" AND (")
            Else
                strQuery.Append(" OR ")
            End If
            strQuery.AppendLine("todoke_kokyaku_zip LIKE '" & SqlHelper.ConvertSingleQuot(row.Item("todoke_kokyaku_zip").ToString) & "%'")

        End If
        ' Closes the zip group when any zip criterion was given.
        If Not String.IsNullOrEmpty(row.Item("syuka_kokyaku_zip").ToString + row.Item("goirai_kokyaku_zip").ToString + row.Item("todoke_kokyaku_zip").ToString) Then
            strQuery.Append(" ) ")
        End If


        '差出人メール
        If Not String.IsNullOrEmpty(row.Item("goirai_mail_adr").ToString) Then
            ' Mail search covers both address columns joined, with NULL parts turned into '' as
            ' for names.
            If SystemContext.SysInfo.SQLType = EnumSQLType.MSSQLServer Then
                strQuery.AppendLine(" AND (isnull(goirai_mail1_adr,'') + isnull(goirai_mail2_adr,'') LIKE '%" & SqlHelper.ConvertSingleQuot(row.Item("goirai_mail_adr").ToString) & "%'")
            Else
                strQuery.AppendLine(" AND (IIf(goirai_mail1_adr Is Null,'',goirai_mail1_adr) + IIf(goirai_mail2_adr Is Null,'',goirai_mail2_adr) LIKE '%" & SqlHelper.ConvertSingleQuot(row.Item("goirai_mail_adr").ToString) & "%'")
            End If
        End If

        'お届先メール
        If Not String.IsNullOrEmpty(row.Item("todoke_mail_adr").ToString) Then
            ' Delivery mail opens the group only when no sender mail did.
            If String.IsNullOrEmpty(row.Item("goirai_mail_adr").ToString) Then
                strQuery.Append(" AND (")
            Else
                strQuery.Append(" OR ")
            End If
            If SystemContext.SysInfo.SQLType = EnumSQLType.MSSQLServer Then
                strQuery.AppendLine(" isnull(todoke_mail1_adr,'') + isnull(todoke_mail2_adr,'') LIKE '%" & SqlHelper.ConvertSingleQuot(row.Item("todoke_mail_adr").ToString) & "%'")
            Else
                strQuery.AppendLine(" IIf(todoke_mail1_adr Is Null,'',todoke_mail1_adr) + IIf(todoke_mail2_adr Is Null,'',todoke_mail2_adr) LIKE '%" & SqlHelper.ConvertSingleQuot(row.Item("todoke_mail_adr").ToString) & "%'")
            End If
        End If
        ' Closes the mail group when either mail criterion was given.
        If Not String.IsNullOrEmpty(row.Item("goirai_mail_adr").ToString + row.Item("todoke_mail_adr").ToString) Then
            strQuery.Append(" ) ")
        End If

        '受注No
        If Not String.IsNullOrEmpty(row.Item("jyuchu_no").ToString) Then
            strQuery.AppendLine(" AND jyuchu_no = " & SqlHelper.GetSqlCharForString(row.Item("jyuchu_no")))
        End If

        '書留作成日
        If row.Item("Enablekhikiukemake_ymd").ToString = "0" Then
            '作成日ブランク
            strQuery.AppendLine(" AND khikiukemake_ymd IS NULL")
        ElseIf row.Item("Enablekhikiukemake_ymd").ToString = "1" Then
            '作成日入力有り
            strQuery.AppendLine(" AND khikiukemake_ymd IS NOT NULL")
        End If
        '書留作成作業日
        If row.Item("Enablkhikiuke_sagyo_ymd").ToString = "0" Then
            '作成作業日ブランク
            strQuery.AppendLine(" AND khikiuke_sagyo_ymd IS NULL")
        ElseIf row.Item("Enablkhikiuke_sagyo_ymd").ToString = "1" Then
            '作成作業日入力有り
            strQuery.AppendLine(" AND khikiuke_sagyo_ymd IS NOT NULL")
        End If
        '廃棄作成作業日
        If row.Item("Enablehaikan_sagyo_ymd").ToString = "0" Then
            '作成作業日ブランク
            strQuery.AppendLine(" AND haikan_sagyo_ymd IS NULL")
        ElseIf row.Item("Enablehaikan_sagyo_ymd").ToString = "1" Then
            '作成作業日入力有り
            strQuery.AppendLine(" AND haikan_sagyo_ymd IS NOT NULL")
        End If

        '代引き作成作業日
        If row.Item("Enabledaibikisokin_sagyo_ymd").ToString = "0" Then
            '作成作業日ブランク
            strQuery.AppendLine(" AND daibikisokin_sagyo_ymd IS NULL")
        ElseIf row.Item("Enabledaibikisokin_sagyo_ymd").ToString = "1" Then
            '作成作業日入力有り
            strQuery.AppendLine(" AND daibikisokin_sagyo_ymd IS NOT NULL")
        End If

        'ゆうパック
        Dim strYuPack As New StringBuilder
        ' Criteria are split into two sets: strYuPack holds conditions for yubin_sbt '0' rows only
        ' and strKbn those for all other rows; they are combined further down.
        If Not String.IsNullOrEmpty(row.Item("yubin_sbt_0").ToString) Then
            ' ToSqlInList turns the selection into a quoted list, splitting on the three
            ' characters ',' so "a','b" yields 'a','b'.
            strYuPack.AppendLine(" AND yubin_sbt IN (" & ToSqlInList(row.Item("yubin_sbt_0").ToString) & ")")
        End If
        'ゆうパック　＞　発着局指定
        If Not String.IsNullOrEmpty(row.Item("motochaku_sbt").ToString) Then
            '発着局指定の条件はyubin_sbt=0と同じで、抽出条件が複数存在する WHERE文の初期化
            Dim strMotochaku As String = String.Empty
            'チェックボックスの値をカンマ区切り
            For Each strMotochaku_sbt In row.Item("motochaku_sbt").ToString.Split(","c)
                ' Unlike ToSqlInList this splits on plain commas. Each code becomes a
                ' motochaku_sbt/daibiki_sbt pair and pairs are joined by OR; since AND binds
                ' tighter than OR, "0,2" gives motochaku_sbt = '0' AND daibiki_sbt = '0' OR
                ' motochaku_sbt = '0' AND daibiki_sbt = '1'.
                If Not strMotochaku.Equals(String.Empty) Then
                    strMotochaku += " OR "
                End If
                '想定入力している値は0：元払い、 1：着払い、2：代引
                Select Case strMotochaku_sbt
                    ' These codes match what the result loop writes back into motochaku_sbt: a row
                    ' with daibiki_sbt '1' is shown as '2', so code '2' selects motochaku '0'
                    ' together with daibiki '1'.
                    Case "0"
                        strMotochaku += "motochaku_sbt = '0' AND daibiki_sbt = '0'"
                    Case "1"
                        strMotochaku += "motochaku_sbt = '1' AND daibiki_sbt = '0'"
                    Case "2"
                        strMotochaku += "motochaku_sbt = '0' AND daibiki_sbt = '1'"
                End Select
            Next
            ' Wrapping the OR list in parentheses keeps it from escaping the surrounding chain of
            ' AND conditions.
            strYuPack.AppendLine(" AND (" & strMotochaku & ")")
        End If

        'ゆうパック　＞　書留・セキュリティ書留指定
        If Not String.IsNullOrEmpty(row.Item("kakitome_security_sbt2_0").ToString) Then
            ' The registered-mail filter for ゆうパック rows reads kakitome_security_sbt2_0, a separate
            ' criteria column from the kakitome_security_sbt used for other mail types below.
            strYuPack.AppendLine(" AND kakitome_security_sbt IN (" & ToSqlInList(row.Item("kakitome_security_sbt2_0").ToString) & ")")
        End If

        'ゆうパック　＞　保冷指定
        If Not String.IsNullOrEmpty(row.Item("horei_sbt").ToString) Then
            strYuPack.AppendLine(" AND horei_sbt IN (" & ToSqlInList(row.Item("horei_sbt").ToString) & ")")
        End If

        'ゆうパック　＞　配達指定日
        If Not String.IsNullOrEmpty(row.Item("haitatsushitei_ymd1").ToString) Then
            strYuPack.AppendLine(" AND haitatsushitei_ymd = " & SqlHelper.GetSqlCharForString(row.Item("haitatsushitei_ymd1")))
        End If

        'ゆうパック　＞　指定時間
        If Not String.IsNullOrEmpty(row.Item("haitatsushitei_zon_kbn1").ToString) Then
            strYuPack.AppendLine(" AND haitatsushitei_zon_kbn = " & SqlHelper.GetSqlCharForString(row.Item("haitatsushitei_zon_kbn1")))
        End If

        '仕訳番号
        If Not String.IsNullOrEmpty(row.Item("shiwake_no_fr").ToString) Then
            ' The sorting-number range is inclusive and, being collected in strYuPack, restricts
            ' only yubin_sbt '0' rows.
            strYuPack.AppendLine(" AND shiwake_no >= " & SqlHelper.GetSqlCharForString(row.Item("shiwake_no_fr")))
        End If

        '仕訳番号
        If Not String.IsNullOrEmpty(row.Item("shiwake_no_to").ToString) Then
            strYuPack.AppendLine(" AND shiwake_no <= " & SqlHelper.GetSqlCharForString(row.Item("shiwake_no_to")))
        End If

        '引受区分
        Dim strKbn As New StringBuilder
        '郵便物種別
        If Not String.IsNullOrEmpty(row.Item("yubin_sbt").ToString) Then
            ' These feed strKbn, the conditions applied to rows whose yubin_sbt is not '0'.
            strKbn.AppendLine(" AND yubin_sbt IN (" & ToSqlInList(row.Item("yubin_sbt").ToString) & ")")
        End If
        '代引き・消費税ゆうメール
        If Not String.IsNullOrEmpty(row.Item("daibiki_sbt").ToString) Then
            strKbn.AppendLine(" AND daibiki_sbt IN (" & ToSqlInList(row.Item("daibiki_sbt").ToString) & ")")
        End If
        '書留・セキュリティ
        If Not String.IsNullOrEmpty(row.Item("kakitome_security_sbt").ToString) Then
            strKbn.AppendLine(" AND kakitome_security_sbt IN (" & ToSqlInList(row.Item("kakitome_security_sbt").ToString) & ")")
        End If
        '配達指定
        If Not String.IsNullOrEmpty(row.Item("haitatsushitei_sbt").ToString) Then
            strKbn.AppendLine(" AND haitatsushitei_sbt IN (" & ToSqlInList(row.Item("haitatsushitei_sbt").ToString) & ")")
        End If
        ' When either set is non-empty the result is AND ( (yubin_sbt = '0' plus strYuPack) OR
        ' (yubin_sbt <> '0' plus strKbn) ). With only one set given, rows of the other kind are
        ' dropped entirely: giving only a yubin_sbt list returns no yubin_sbt '0' rows.
        If Not String.IsNullOrEmpty(strYuPack.ToString) Or Not String.IsNullOrEmpty(strKbn.ToString) Then
            strQuery.AppendLine(" AND ( ")
            If Not String.IsNullOrEmpty(strYuPack.ToString) Then
                strQuery.AppendLine("(yubin_sbt = '0' ")
                strQuery.AppendLine(strYuPack.ToString)
                strQuery.AppendLine(")")
            End If
            ' The OR joins the two branches only when both are present.
            If Not String.IsNullOrEmpty(strKbn.ToString) Then
                If Not String.IsNullOrEmpty(strYuPack.ToString) Then
                    strQuery.AppendLine(" OR ")
                End If
                strQuery.AppendLine("(yubin_sbt <> '0' ")
                strQuery.AppendLine(strKbn.ToString)
                strQuery.AppendLine(")")
            End If
            strQuery.AppendLine(" ) ")
        End If

        'お届け先グループcd
        If Not String.IsNullOrEmpty(row.Item("todoke_group_cd").ToString) Then
            strQuery.AppendLine(" AND todoke_group_cd = " & SqlHelper.GetSqlCharForString(row.Item("todoke_group_cd")))
        End If

        '最終更新日
        If Not String.IsNullOrEmpty(row.Item("koshin_ymd").ToString) Then
            strQuery.AppendLine(" AND koshin_ymd = " & SqlHelper.GetSqlCharForString(row.Item("koshin_ymd")))
        End If

        '元共有会員ID
        If Not String.IsNullOrEmpty(row.Item("moto_commember_id").ToString) Then
            ' The three moto_ ids are filtered together, triggered only by moto_commember_id; pc
            ' and user are then compared even if they are blank.
            strQuery.AppendLine(" AND moto_commember_id = " & SqlHelper.GetSqlCharForString(row.Item("moto_commember_id")))
            strQuery.AppendLine(" AND moto_pc_id = " & SqlHelper.GetSqlCharForString(row.Item("moto_pc_id")))
            strQuery.AppendLine(" AND moto_login_user_id = " & SqlHelper.GetSqlCharForString(row.Item("moto_login_user_id")))
        End If

        '先共有会員ID
        If Not String.IsNullOrEmpty(row.Item("saki_com_member_id").ToString) Then
            ' Same rule for the saki_ ids, triggered by saki_com_member_id alone.
            strQuery.AppendLine(" AND saki_com_member_id = " & SqlHelper.GetSqlCharForString(row.Item("saki_com_member_id")))
            strQuery.AppendLine(" AND saki_com_pc_id = " & SqlHelper.GetSqlCharForString(row.Item("saki_com_pc_id")))
            strQuery.AppendLine(" AND saki_login_user_id = " & SqlHelper.GetSqlCharForString(row.Item("saki_login_user_id")))
        End If

        'モードで制御
        Select Case argStartMode
            ' Mode 0 keeps rows with no destination member or with this member and PC as
            ' destination, excludes syuka_renkei_kbn '1' and '2' with NULL read as '0', and
            ' requires okuriprint_ymd.
            Case 0
                '窓口
                strQuery.AppendLine("AND (saki_com_member_id IS NULL ")
                strQuery.AppendLine("  OR (saki_com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                strQuery.AppendLine("  AND saki_com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                strQuery.AppendLine(" )) ")
                '#1381取消フラグの設定　窓口画面には支店連携されたものは抽出しない
                If SystemContext.SysInfo.SQLType = EnumSQLType.AccessDataBase Then
                    strQuery.AppendLine("AND IIF(syuka_renkei_kbn IS NULL, '0', syuka_renkei_kbn) NOT IN ('1','2')")
                Else
                    strQuery.AppendLine("AND ISNULL(syuka_renkei_kbn, '0') NOT IN ('1','2')")
                End If
                strQuery.Append(" AND T070DpcPlnTrxHer_3.okuriprint_ymd IS NOT NULL ")

            ' Mode 1 keeps only rows with a destination member, excludes the same renkei values,
            ' and needs either saki_renkeisoshin_ymd or saki_renkeijushin_ymd.
            Case 1
                '出荷
                strQuery.AppendLine("AND saki_com_member_id IS NOT NULL")
                '#1381取消フラグの設定　出荷画面には支店連携されたものは抽出しない
                If SystemContext.SysInfo.SQLType = EnumSQLType.AccessDataBase Then
                    strQuery.AppendLine("AND IIF(syuka_renkei_kbn IS NULL, '0', syuka_renkei_kbn) NOT IN ('1','2')")
                Else
                    strQuery.AppendLine("AND ISNULL(syuka_renkei_kbn, '0') NOT IN ('1','2')")
                End If
                strQuery.Append(" AND (T070DpcPlnTrxHer_3.saki_renkeisoshin_ymd IS NOT NULL ")
                strQuery.Append("   OR T070DpcPlnTrxHer_3.saki_renkeijushin_ymd IS NOT NULL) ")

            ' Mode 2 keeps rows without a destination member and filters syuka_renkei_kbn by this
            ' member's setting: '1' admits only '1', '2' admits only '2', any other setting adds
            ' no renkei filter; a send date is required. A mode other than 0, 1 or 2 adds no
            ' mode-specific condition.
            Case 2
                '支店連携
                strQuery.AppendLine("AND saki_com_member_id IS NULL")
                'T070MemberLinDicを取得し、支店連携可否区分の設定値を取得
                m_RpsSitenrenkei = T070MemberLinDic.GetMemberLinDic(SystemContext.ComMemberID, SystemContext.ComPcID, SystemContext.LoginUserID)
                ' Both the row and this value are kept in Shared fields, so they remain after the
                ' search returns.
                m_RpsSitenrenkei_kbn = m_RpsSitenrenkei.Item("siten_ren_kahi_kbn").ToString
                '#1381取消フラグの設定　支店連携画面には支店連携区分に合うものを抽出する
                If SystemContext.SysInfo.SQLType = EnumSQLType.AccessDataBase Then
                    If m_RpsSitenrenkei_kbn = "1" Then
                        '支店連携する
                        strQuery.AppendLine("AND IIF(syuka_renkei_kbn IS NULL, '0', syuka_renkei_kbn) IN ('1')")
                    ElseIf m_RpsSitenrenkei_kbn = "2" Then
                        '支店連携は物生システム連携で行う
                        strQuery.AppendLine("AND IIF(syuka_renkei_kbn IS NULL, '0', syuka_renkei_kbn) IN ('2')")
                    End If
                Else
                    If m_RpsSitenrenkei_kbn = "1" Then
                        '支店連携する
                        strQuery.AppendLine("AND ISNULL(syuka_renkei_kbn, '0') IN ('1')")
                    ElseIf m_RpsSitenrenkei_kbn = "2" Then
                        '支店連携は物生システム連携で行う
                        strQuery.AppendLine("AND ISNULL(syuka_renkei_kbn, '0') IN ('2')")
                    End If
                End If
                strQuery.Append(" AND T070DpcPlnTrxHer_3.saki_renkeisoshin_ymd IS NOT NULL ")
        End Select

        ' Captured before ORDER BY is added, because GetT070DpcPlnTrxBDwData_Disp receives the
        ' bare conjuncts while the three header reads receive the ordered text.
        Dim strCondition As String = strQuery.ToString
        strQuery.AppendLine("ORDER BY")
        strQuery.AppendLine(" T070DpcPlnTrxHer_1.kanri_no")

        ' These empty tables are replaced by the read results below.
        dtsData1 = New DataTable  'メインデータ部(追跡単位)
        dtsData2 = New DataTable  '明細部(1追跡の1データ行)
        dtsData3 = New DataTable  'サブデータ部(追跡に紐付く情報)

        dtsUnsou = New DataTable  '明細部(運送データ部分)
        ' One DataAccess serves all four reads and is disposed at End Using, before the merge.
        Using DA As DataAccess = DataAccess.GetInstance

            dtsData1 = GetT070DpcPlnTrxHerData1(DA _
                                        , strQuery.ToString _
                                        , String.Empty)

            dtsData2 = GetT070DpcPlnTrxHerData2(DA _
                                        , strQuery.ToString _
                                        , String.Empty)

            dtsData3 = GetT070DpcPlnTrxHerData3(DA _
                                        , strQuery.ToString _
                                        , String.Empty)

            dtsUnsou = T070DpcPlnTrxBDw.GetT070DpcPlnTrxBDwData_Disp(DA, strCondition)
        End Using

        'メインデータとサブデータを統合
        If dtsData1.Rows.Count > 0 Then

            'サブデータ部にカラムを追加
            Dim dcl As DataColumn
            ' The columns are added to dtsData3 rather than dtsData1 because Merge adds columns
            ' missing from the target, so they reach dtsData1 in the merge below; 選択 starts at
            ' '0', update_kbn at '0', and hai_status stays blank until the loop fills it.
            dcl = New DataColumn("選択")
            dcl.DefaultValue = "0" '未選択
            dtsData3.Columns.Add(dcl)
            '出荷画面にてチェック状況が使いまわされる為、復活
            dcl = New DataColumn("update_kbn")
            dcl.DefaultValue = "0" '変更無し
            dtsData3.Columns.Add(dcl)

            dcl = New DataColumn("hai_status")
            dcl.DefaultValue = String.Empty
            dtsData3.Columns.Add(dcl)

            'キー設定
            dtsData1.PrimaryKey = New DataColumn() {dtsData1.Columns("primary_key")}
            ' Each table is keyed on primary_key so Merge combines rows with the same key into one
            ' row instead of appending; a source row whose key is missing from dtsData1 is added
            ' as a new row. AcceptChanges leaves every row Unchanged, so only later edits show up
            ' as changes.
            dtsData1.AcceptChanges()
            dtsData2.PrimaryKey = New DataColumn() {dtsData2.Columns("primary_key")}
            dtsData2.AcceptChanges()
            dtsData3.PrimaryKey = New DataColumn() {dtsData3.Columns("primary_key")}
            dtsData3.AcceptChanges()
            dtsUnsou.PrimaryKey = New DataColumn() {dtsUnsou.Columns("primary_key")}
            dtsUnsou.AcceptChanges()

            'データマージ
            dtsData1.Merge(dtsData2)
            ' The merge order is body, sub-data, then T070DpcPlnTrxBDw; where a column exists in
            ' more than one table, the later merge's value wins for matching rows.
            dtsData1.AcceptChanges()
            dtsData1.Merge(dtsData3)
            dtsData1.AcceptChanges()
            dtsData1.Merge(dtsUnsou)
            dtsData1.AcceptChanges()

            ' The three source tables are cleared and disposed once their data is held in
            ' dtsData1.
            dtsData2.Clear()
            dtsData2.Dispose()
            dtsData3.Clear()
            dtsData3.Dispose()
            dtsUnsou.Clear()
            dtsUnsou.Dispose()

            Dim dr As DataRow
            Dim strPrintNo As String
            Dim strHaisoKbn As String
            Dim strDaibiki As String
            Dim strMotochaku_sbt As String
            Dim strsize_kbn As String
            Dim strHai_Status As String
            Dim strHai_StatusNm As String
            ' Normalises each merged row for the grid: NULL text becomes '' and is trimmed,
            ' cash-on-delivery is recoded, the status text is looked up, and the two comma-joined
            ' link strings are built.
            For i As Integer = 0 To dtsData1.Rows.Count - 1
                dr = dtsData1.Rows(i)

                '印字No
                strPrintNo = Core.ReplaceNullValueAsString(dr.Item("print_no"), String.Empty).Trim
                dtsData1.Rows(i).Item("print_no") = strPrintNo

                strMotochaku_sbt = Core.ReplaceNullValueAsString(dr.Item("motochaku_sbt"), String.Empty).Trim
                strDaibiki = Core.ReplaceNullValueAsString(dr.Item("daibiki_sbt"), String.Empty).Trim
                ' A daibiki_sbt of '1' overrides motochaku_sbt with '2', the code the motochaku
                ' search uses: motochaku '0' with daibiki '1' ends up as '2'.
                If strDaibiki.Equals("1") Then
                    strMotochaku_sbt = "2"
                End If
                dtsData1.Rows(i).Item("motochaku_sbt") = strMotochaku_sbt

                '#3409 【低】運賃計算処理　窓口にてサイズを変更して運賃計算ボタンを押下しても、計算結果に反映されない
                'サイズ区分
                strsize_kbn = Core.ReplaceNullValueAsString(dr.Item("size_kbn"), String.Empty).Trim
                dtsData1.Rows(i).Item("size_kbn") = strsize_kbn

                '配送ステータス
                strHai_Status = String.Empty
                ' The status key is the summary code followed by the detail code, both trimmed:
                ' '12' and '3' give '123'. The lookup is skipped when both are blank, leaving
                ' hai_status at its '' default; a key missing from the code list yields Nothing
                ' from the Hashtable indexer.
                strHai_Status = Core.ReplaceNullValueAsString(dr.Item("hai_statussyuyaku_cd"), String.Empty).Trim
                strHai_Status += Core.ReplaceNullValueAsString(dr.Item("hai_statusmeisai_cd"), String.Empty).Trim
                If strHai_Status <> String.Empty Then
                    strHai_StatusNm = Core.ReplaceNullValueAsString(hshHaiStatus(strHai_Status), String.Empty).Trim
                    dtsData1.Rows(i).Item("hai_status") = strHai_StatusNm
                End If

                dtsData1.Rows(i).Item("login_user_id") = Core.ReplaceNullValueAsString(dr.Item("login_user_id"), String.Empty).Trim

                If Not Core.ReplaceNullValueAsString(dr.Item("moto_commember_id"), String.Empty).Trim.Equals(String.Empty) Then
                    ' When the record has a source member, moto_login_user_nm gets all six link
                    ' ids joined by commas, moto side first: a record with only moto ids M, P, U
                    ' yields 'M,P,U,,,'.
                    dtsData1.Rows(i).Item("moto_login_user_nm") = Core.ReplaceNullValueAsString(dr.Item("moto_commember_id"), String.Empty).Trim() & "," & _
                                                             Core.ReplaceNullValueAsString(dr.Item("moto_pc_id"), String.Empty).Trim() & "," & _
                                                             Core.ReplaceNullValueAsString(dr.Item("moto_login_user_id"), String.Empty).Trim() & "," & _
                                                             Core.ReplaceNullValueAsString(dr.Item("saki_com_member_id"), String.Empty).Trim() & "," & _
                                                             Core.ReplaceNullValueAsString(dr.Item("saki_com_pc_id"), String.Empty).Trim() & "," & _
                                                             Core.ReplaceNullValueAsString(dr.Item("saki_login_user_id"), String.Empty).Trim()
                End If
                ' saki_login_user_nm gets the identical six-part string when a destination member
                ' exists, so both columns hold the same text when both sides are set.
                If Not Core.ReplaceNullValueAsString(dr.Item("saki_com_member_id"), String.Empty).Trim.Equals(String.Empty) Then
                    dtsData1.Rows(i).Item("saki_login_user_nm") = Core.ReplaceNullValueAsString(dr.Item("moto_commember_id"), String.Empty).Trim() & "," & _
                                                             Core.ReplaceNullValueAsString(dr.Item("moto_pc_id"), String.Empty).Trim() & "," & _
                                                             Core.ReplaceNullValueAsString(dr.Item("moto_login_user_id"), String.Empty).Trim() & "," & _
                                                             Core.ReplaceNullValueAsString(dr.Item("saki_com_member_id"), String.Empty).Trim() & "," & _
                                                             Core.ReplaceNullValueAsString(dr.Item("saki_com_pc_id"), String.Empty).Trim() & "," & _
                                                             Core.ReplaceNullValueAsString(dr.Item("saki_login_user_id"), String.Empty).Trim()
                End If
            Next
        End If
        ' With no main rows the table is returned as read, without the three added columns or any
        ' primary key.
        Return dtsData1

    End Function

    ''' <summary>
    ''' 送り状データ取得処理
    ''' </summary>
    ''' <param name="argKANRI_NO">管理NO</param>
    ''' <returns>送り状データの先頭行</returns>
    ''' <remarks>管理NOに該当する送り状データを取得する</remarks>
    Public Function GetT070DpcPlnTrxHerData(ByVal argKANRI_NO As String) As DataRow

        ' Looks up one record by kanri_no for this member and PC; unlike the search it filters on
        ' com_pc_id rather than login group and skips T070DpcPlnTrxBDw and the row normalising.
        Dim strQuery As New StringBuilder
        Dim dtsData1 As DataTable
        Dim dtsData2 As DataTable
        Dim dtsData3 As DataTable

        '共通部

        strQuery.Append(" AND T070DpcPlnTrxHer_1.com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        strQuery.Append(" AND T070DpcPlnTrxHer_1.com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))

        '管理NO
        strQuery.Append(" AND T070DpcPlnTrxHer_1.kanri_no = " & SqlHelper.GetSqlCharForString(argKANRI_NO))

        dtsData1 = New DataTable  'メインデータ部(追跡単位)
        dtsData2 = New DataTable  '明細部(1追跡の1データ行)
        dtsData3 = New DataTable  'サブデータ部(追跡に紐付く情報)
        Using DA As DataAccess = DataAccess.GetInstance
            dtsData1 = GetT070DpcPlnTrxHerData1(DA _
                                       , strQuery.ToString _
                                       , String.Empty)

            dtsData2 = GetT070DpcPlnTrxHerData2(DA _
                                        , strQuery.ToString _
                                        , String.Empty)

            dtsData3 = GetT070DpcPlnTrxHerData3(DA _
                                        , strQuery.ToString _
                                        , String.Empty)
        End Using

        'メインデータとサブデータを統合
        If dtsData1.Rows.Count > 0 Then

            'キー設定
            dtsData1.PrimaryKey = New DataColumn() {dtsData1.Columns("primary_key")}
            ' Same keyed merge as the search, so body and sub-data join onto the main row.
            dtsData1.AcceptChanges()
            dtsData2.PrimaryKey = New DataColumn() {dtsData2.Columns("primary_key")}
            dtsData2.AcceptChanges()
            dtsData3.PrimaryKey = New DataColumn() {dtsData3.Columns("primary_key")}
            dtsData3.AcceptChanges()

            'データマージ
            dtsData1.Merge(dtsData2)
            dtsData1.AcceptChanges()
            dtsData1.Merge(dtsData3)
            dtsData1.AcceptChanges()

        End If

        ' FirstOrDefault gives Nothing when no main row exists; with several merged rows the first
        ' in table order is returned and the others are dropped.
        Return dtsData1.AsEnumerable().FirstOrDefault

    End Function

    ''' <summary>
    ''' 論理削除処理
    ''' </summary>
    ''' <param name="kanri_no">管理No</param>
    ''' <remarks></remarks>
    Public Sub LogicDelete(ByVal kanri_no As String _
                           , ByVal dAccess As DataAccess, ByVal argStartMode As Integer _
                           , Optional ByVal argSyuyaku As String = "", Optional ByVal argRecover As Boolean = False)
        ' Sets or clears del_kbn in T070DpcPlnTrxHer_3 only; the other header tables are left as
        ' they are.
        Dim strQuery As New StringBuilder
        Dim prdQuery As PreparedQuery = Nothing
        '削除区分
        strQuery.AppendLine(" UPDATE T070DpcPlnTrxHer_3 ")

        ' argRecover True restores ('0') and False deletes ('1'); Recover is the True path.
        If argRecover Then
            strQuery.AppendLine(" SET del_kbn = '0' ")
            ' In mode 1, recovery clears both link dates so the record counts as not yet linked
            ' again.
            If argStartMode = 1 Then
                '出荷の場合は連携送信日を未連携に戻す
                strQuery.AppendLine(" ,saki_renkeisoshin_ymd = NULL ")
                strQuery.AppendLine(" ,saki_renkeijushin_ymd = NULL ")
            End If
        Else
            strQuery.AppendLine(" SET del_kbn = '1' ")
            ' In mode 1, deletion clears the send date and stamps the receive date with the
            ' database's current date from ConvertSqlDate.
            If argStartMode = 1 Then
                '出荷の場合は連携送信日を削除することで削除されたとみなす
                strQuery.AppendLine(" ,saki_renkeisoshin_ymd = NULL ")
                strQuery.AppendLine(" ,saki_renkeijushin_ymd = " & SqlHelper.ConvertSqlDate())
            End If
        End If

        ' WHERE 1=1 lets every following condition begin with AND.
        strQuery.AppendLine(" WHERE 1=1 ")
        '会員ID
        strQuery.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        '''ログイングループID
        strQuery.AppendLine(" AND login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
        '管理no
        If argSyuyaku.Trim.Equals(String.Empty) Then
            ' Without a group number only the given kanri_no is touched.
            strQuery.AppendLine(" AND kanri_no = " & SqlHelper.GetSqlCharForString(kanri_no))
        Else
            ' The group is searched for rows in the opposite state: recovering looks among deleted
            ' rows ('1'), deleting among live ones ('0').
            Dim strDelKbn As String
            If argRecover Then
                strDelKbn = "1"
            Else
                strDelKbn = "0"
            End If
            ' argSyuyaku is passed as yuso_kosu_syuyaku_no, and GetSyuyakuData also applies the
            ' mode's date filter, so group members lacking those dates are left out of the list.
            Dim dtsData As DataTable = GetSyuyakuData(String.Empty, argSyuyaku, strDelKbn, argStartMode)
            If dtsData.Rows.Count > 0 Then
                Dim strKanriNo As String = String.Empty
                Dim strComma As String = String.Empty
                For i As Integer = 0 To dtsData.Rows.Count - 1
                    ' Builds a quoted comma-separated list: rows K1, K2, K3 give 'K1','K2','K3'
                    ' for the IN clause. A kanri_no returned on more than one joined row is simply
                    ' listed again, which IN tolerates.
                    strKanriNo &= strComma & SqlHelper.GetSqlCharForString(DBHelper.GetString(dtsData.Rows(i).Item("kanri_no")))
                    strComma = ","
                Next
                strQuery.AppendLine(" AND kanri_no in (" & strKanriNo & ")")
            Else
                ' An empty group result falls back to the single kanri_no passed in.
                strQuery.AppendLine(" AND kanri_no = " & SqlHelper.GetSqlCharForString(kanri_no))
            End If

        End If

        '復元処理に関しては未連携のものは更新しない
        If argRecover Then
            ' Mode-1 recovery is limited by EXISTS to records whose matching T070DpcPlnTrxHer_2
            ' row, matched on all seven key columns, has saki_com_member_id set.
            If argStartMode = 1 Then
                '出荷の場合は更新対象を連携済のものに限定する（窓口の一覧には未連携のものもあるため限定しない）
                '#1305 窓口 復元の誤り
                strQuery.AppendLine(" AND EXISTS(SELECT T070DpcPlnTrxHer_2.kanri_no FROM T070DpcPlnTrxHer_2 ")
                strQuery.AppendLine(" WHERE T070DpcPlnTrxHer_2.com_member_id  = T070DpcPlnTrxHer_3.com_member_id ")
                strQuery.AppendLine(" AND   T070DpcPlnTrxHer_2.com_pc_id      = T070DpcPlnTrxHer_3.com_pc_id ")
                strQuery.AppendLine(" AND   T070DpcPlnTrxHer_2.login_group_id = T070DpcPlnTrxHer_3.login_group_id ")
                strQuery.AppendLine(" AND   T070DpcPlnTrxHer_2.login_user_id  = T070DpcPlnTrxHer_3.login_user_id  ")
                strQuery.AppendLine(" AND   T070DpcPlnTrxHer_2.kanri_no       = T070DpcPlnTrxHer_3.kanri_no       ")
                strQuery.AppendLine(" AND   T070DpcPlnTrxHer_2.meisai_no      = T070DpcPlnTrxHer_3.meisai_no      ")
                strQuery.AppendLine(" AND   T070DpcPlnTrxHer_2.meisai_eda_no  = T070DpcPlnTrxHer_3.meisai_eda_no  ")
                strQuery.AppendLine(" AND   T070DpcPlnTrxHer_2.saki_com_member_id IS NOT NULL) ")
            End If
        End If

        ' The statement runs on the caller's dAccess, so it takes part in any transaction the
        ' caller opened; the prepared query is disposed in Finally either way.
        Try
            prdQuery = dAccess.CreatePreparedQuery(strQuery.ToString)
            prdQuery.ExecuteNoQuery()

        Catch ex As Exception

            Throw ex

        Finally
            If Not prdQuery Is Nothing Then
                prdQuery.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' 復元処理
    ''' </summary>
    ''' <param name="kanri_no">管理No</param>
    ''' <remarks></remarks>
    Public Sub Recover(ByVal kanri_no As String, ByVal dAccess As DataAccess, ByVal argStartMode As Integer _
                       , Optional ByVal argSyuyaku As String = "")
        ' Recovery is the same statement as logical deletion with argRecover True, so group
        ' handling and mode rules are shared.
        LogicDelete(kanri_no, dAccess, argStartMode, argSyuyaku, True)
    End Sub

    ''' <summary>
    ''' 物理削除処理
    ''' </summary>
    ''' <param name="kanri_no">管理No</param>
    ''' <remarks></remarks>
    Public Sub PhysicalDelete(ByVal kanri_no As String _
                         , ByVal dAccess As DataAccess, ByVal argStartMode As Integer _
                         , Optional ByVal argSyuyaku As String = "")

        ' The default target is the single kanri_no, already quoted for the IN list that the
        ' private overload expects.
        Dim strKanriNo As String = SqlHelper.GetSqlCharForString(kanri_no)
        If Not argSyuyaku.Trim.Equals(String.Empty) Then
            ' With a group number the targets are the group's rows already marked deleted (del_kbn
            ' '1'); an empty result keeps the single kanri_no.
            Dim dtsData As DataTable = GetSyuyakuData(String.Empty, argSyuyaku, "1", argStartMode)
            If dtsData.Rows.Count > 0 Then
                strKanriNo = String.Empty
                Dim strComma As String = String.Empty
                For i As Integer = 0 To dtsData.Rows.Count - 1
                    strKanriNo &= strComma & SqlHelper.GetSqlCharForString(DBHelper.GetString(dtsData.Rows(i).Item("kanri_no")))
                    strComma = ","
                Next
            End If

        End If
        ' The same list is deleted from T070DpcPlnTrxHer_1, _2, _3 and then T070DpcPlnTrxBDw, all
        ' through dAccess; if one delete throws, the later ones do not run and the exception
        ' reaches the caller.
        PhysicalDelete("T070DpcPlnTrxHer_1", strKanriNo, dAccess)
        PhysicalDelete("T070DpcPlnTrxHer_2", strKanriNo, dAccess)
        PhysicalDelete("T070DpcPlnTrxHer_3", strKanriNo, dAccess)
        '#2114【物生】送り状詳細にて規格外の商品を登録した際にオブラートに送られてしまう　対応
        PhysicalDelete("T070DpcPlnTrxBDw", strKanriNo, dAccess)

    End Sub

    ''' <summary>
    ''' 物理削除処理
    ''' </summary>
    ''' <param name="kanri_no">管理No</param>
    ''' <remarks></remarks>
    Private Sub PhysicalDelete(ByVal table_nm As String _
                         , ByVal kanri_no As String _
                         , ByVal dAccess As DataAccess)

        ' kanri_no here is a ready-made SQL list such as 'K1','K2', inserted as is into the IN
        ' clause, and table_nm is inserted as is as the table name.
        Dim strQuery As New StringBuilder
        Dim prdQuery As PreparedQuery = Nothing

        strQuery.AppendLine(" DELETE FROM " & table_nm)
        strQuery.AppendLine(" WHERE 1=1 ")
        strQuery.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        strQuery.AppendLine(" AND login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
        ' Scoped by member and login group as well, like LogicDelete.
        strQuery.AppendLine(" AND kanri_no in (" & kanri_no & ")")

        Try
            prdQuery = dAccess.CreatePreparedQuery(strQuery.ToString)
            prdQuery.ExecuteNoQuery()

        Catch ex As Exception

            Throw ex

        Finally
            If Not prdQuery Is Nothing Then
                prdQuery.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' ユーザーIDドロップダウンの内容を取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetUserDropDownItems() As Controls.DropDownItems
        ' Lists users of the current login group with del_kbn '0'; DISTINCT removes repeated
        ' id/name pairs.
        Dim strQuery As New StringBuilder
        Dim prdQuery As PreparedQuery = Nothing
        Dim dts As New DataTable
        Dim ddItems As New Controls.DropDownItems

        strQuery.AppendLine("SELECT DISTINCT login_user_id,login_user_name")
        strQuery.AppendLine("FROM T070UsrLinMst")
        strQuery.AppendLine("WHERE del_kbn = '0'")
        strQuery.AppendLine("AND login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))

        Try
            prdQuery = DataAccess.GetInstance.CreatePreparedQuery(strQuery.ToString)
            prdQuery.Fill(dts)

            ' A blank first entry gives the drop-down an empty choice, which the search treats as
            ' no user filter.
            ddItems.Add(String.Empty, String.Empty)
            For Each dr As DataRow In dts.Rows
                ddItems.Add(dr.Item("login_user_id").ToString.Trim, dr.Item("login_user_name").ToString.Trim)
            Next
            Return ddItems

        Catch ex As Exception

            Throw ex

        Finally
            If Not prdQuery Is Nothing Then
                prdQuery.Dispose()
            End If

        End Try
    End Function

    ''' <summary>
    ''' Builds an id-to-name map for this member and PC; unlike GetUserDropDownItems, deleted users
    ''' are not filtered out.
    ''' </summary>
    Public Function GetUserList() As Dictionary(Of String, String)
        Dim strQuery As New StringBuilder
        Dim prdQuery As PreparedQuery = Nothing
        Dim dts As New DataTable
        Dim UserDictionary As New Dictionary(Of String, String)

        strQuery.AppendLine("SELECT DISTINCT login_user_id,login_user_name")
        strQuery.AppendLine("FROM T070UsrLinMst")
        strQuery.AppendLine("WHERE 1=1 ")
        strQuery.AppendLine("AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        strQuery.AppendLine("AND com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))

        Try
            prdQuery = DataAccess.GetInstance.CreatePreparedQuery(strQuery.ToString)
            prdQuery.Fill(dts)

            For i As Integer = 0 To dts.Rows.Count - 1
                ' Ids are trimmed but names are not; Dictionary.Add throws on a repeated trimmed
                ' id, so each user id must come back with a single name.
                UserDictionary.Add(Core.ReplaceNullValueAsString(dts.Rows(i).Item("login_user_id"), String.Empty).Trim, Core.ReplaceNullValueAsString(dts.Rows(i).Item("login_user_name"), String.Empty))
            Next
            Return UserDictionary

        Catch ex As Exception

            Throw ex

        Finally
            If Not prdQuery Is Nothing Then
                prdQuery.Dispose()
            End If

        End Try
    End Function

    ''' <summary>
    ''' データベースの日付を取得します
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDBDate() As String
        ' Uses the database clock rather than the client's and returns the date as eight digits,
        ' year, month, day.
        Dim strQuery As New StringBuilder
        Dim prepQuery As PreparedQuery = Nothing
        strQuery.AppendLine("SELECT " & SqlHelper.ConvertSqlDate())
        Try
            prepQuery = DataAccess.GetInstance.CreatePreparedQuery(strQuery.ToString)
            Return DBHelper.GetDateTime(prepQuery.GetFirstRow.Item(0)).ToString("yyyyMMdd")
        Catch ex As Exception
            Throw ex
        Finally
            If Not prepQuery Is Nothing Then
                prepQuery.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' 作業用テーブルから過去の履歴を削除します
    ''' </summary>
    ''' <param name="dAccess"></param>
    ''' <param name="argPROCESS_ID"></param>
    ''' <remarks></remarks>
    Private Sub DeleteT070WrkTblFwdDat(ByVal dAccess As DataAccess, ByVal argPROCESS_ID As String)
        ' Removes this machine's rows for one process id, leaving other machines' and other
        ' processes' staged rows untouched.
        Dim strQuery As New StringBuilder
        Dim prdQuery As PreparedQuery = Nothing

        strQuery.AppendLine("DELETE FROM T070WrkTblFwdDat")
        strQuery.AppendLine("WHERE machine_id = " & SqlHelper.GetSqlCharForString(SystemContext.MachineId))
        strQuery.AppendLine("AND process_id = " & SqlHelper.GetSqlCharForString(argPROCESS_ID))

        Try
            prdQuery = dAccess.CreatePreparedQuery(strQuery.ToString)
            prdQuery.ExecuteNoQuery()

        Catch ex As Exception

            Throw ex

        Finally
            If Not prdQuery Is Nothing Then
                prdQuery.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' 作業用テーブルをインサートする汎用処理
    ''' </summary>
    ''' <param name="dAccess">データアクセス</param>
    ''' <param name="argData">インサートするデータ</param>
    ''' <param name="argPROCESS_ID">PROCESS_ID</param>
    ''' <remarks></remarks>
    Private Sub InsertT070WrkTblFwdDat(ByVal dAccess As DataAccess, ByVal argData As DataTable, ByVal argPROCESS_ID As String)
        ' Stages argData under this machine and process id; sort_seq and value01 are not added
        ' here, so they come from argData's own columns and are bound as int and string.
        Dim strQuery As New StringBuilder
        Dim prdQuery As PreparedQuery = Nothing

        ' The copy keeps the caller's table free of the two added columns; Columns.Add would throw
        ' if argData already had a machine_id or process_id column.
        Dim dtsData As DataTable = argData.Copy
        dtsData.Columns.Add("machine_id")
        dtsData.Columns.Add("process_id")
        ' Every row gets the same machine id and process id.
        For Each drwData As DataRow In dtsData.Rows
            drwData.Item("machine_id") = SystemContext.MachineId
            drwData.Item("process_id") = argPROCESS_ID
        Next

        strQuery.AppendLine("INSERT INTO T070WrkTblFwdDat(")
        strQuery.AppendLine("    machine_id")
        strQuery.AppendLine("    ,process_id")
        strQuery.AppendLine("    ,sort_seq")
        strQuery.AppendLine("    ,value01")
        strQuery.AppendLine(") VALUES (")
        strQuery.AppendLine("    :machine_id")
        strQuery.AppendLine("    ,:process_id")
        strQuery.AppendLine("    ,:sort_seq")
        strQuery.AppendLine("    ,:value01")
        strQuery.AppendLine(")")

        Try
            prdQuery = dAccess.CreatePreparedQuery(strQuery.ToString)

            ' Parameters are declared by name and type before Insert receives the whole table.
            prdQuery.SetString("machine_id")
            prdQuery.SetString("process_id")
            prdQuery.SetInt("sort_seq")
            prdQuery.SetString("value01")
            prdQuery.Insert(dtsData)

        Catch ex As Exception

            Throw ex

        Finally
            If Not prdQuery Is Nothing Then
                prdQuery.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 作業用テーブルの更新処理
    ''' </summary>
    ''' <param name="argData"></param>
    ''' <param name="argPROCESS_ID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdateT070WrkTblFwdDat(ByVal argData As DataTable, ByVal argPROCESS_ID As String) As Boolean

        ' Replaces the staged set for this machine and process: the delete comes first so rows
        ' from an earlier run under the same ids do not remain beside the new ones.
        Dim da As DataAccess = DataAccess.GetInstance
        ' Both helpers receive this same accessor, so the delete and the insert run in one
        ' transaction and a failure in either rolls back both.
        da.BeginTransaction()
        Try
            DeleteT070WrkTblFwdDat(da, argPROCESS_ID)

            InsertT070WrkTblFwdDat(da, argData, argPROCESS_ID)

            da.Commit()
            ' Returns True on success; a failure rolls back and rethrows, so False is never
            ' returned.
            Return True
        Catch ex As Exception
            da.Rollback()
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' 会員別支店・営業所連携辞書のデータを取得する
    ''' </summary>
    ''' <returns>DataTable　会員別支店・営業所連携辞書</returns>
    ''' <remarks></remarks>
    Public Function GetT070MemberBchShpLnkageDicData() As DataTable
        ' Delegates to T070MemberBchShpLnkageDic and returns its table unchanged.
        Dim memberBcLnkage As New T070MemberBchShpLnkageDic

        Return memberBcLnkage.GetT070MemberBchShpLnkageDicData

    End Function

    ''' <summary>
    ''' コンビニ印刷No、出荷画面印刷No、基本部品印刷No、支店連携印刷No
    ''' ドロップダウン用の取得処理
    ''' </summary>
    ''' <returns>コンビニ印刷No、出荷画面印刷No、基本部品印刷No、支店連携印刷No抽出結果</returns>
    ''' <remarks>コンビニ印刷No、出荷画面印刷No、基本部品印刷No、支店連携印刷No抽出結果を返す</remarks>
    Public Function SelectPrintNoDropDownItems(ByVal argStartMode As Integer) As Controls.DropDownItems

        Dim ddItems As Controls.DropDownItems = Nothing

        Try
            Dim dtsData As DataTable = Nothing

            ' Each mode reads its own print-number list from T070PrtLblCnfMst.
            Select Case argStartMode
                Case 0 'コンビニ印刷
                    dtsData = T070PrtLblCnfMst.SelectPrintNoDropDownItemsConvenience()
                Case 1 '出荷
                    dtsData = T070PrtLblCnfMst.SelectPrintNoDropDownItemsShuka()
                Case 2 '支店連携
                    dtsData = T070PrtLblCnfMst.SelectPrintNoDropDownItemsShitenRenkei()

            End Select


            ' A blank first item is added; comprint_no is kept as read while report_type_nm is
            ' trimmed.
            ddItems = New Controls.DropDownItems
            ddItems.Add(String.Empty, String.Empty)
            For Each drwData As DataRow In dtsData.Rows

                Dim strComprint_no As String
                Dim strReportType_nm As String


                strComprint_no = drwData.Item("comprint_no").ToString
                strReportType_nm = drwData.Item("report_type_nm").ToString.Trim
                ddItems.Add(strComprint_no, strReportType_nm)

            Next


            ' The source table is disposed once its rows have been copied into the list.
            dtsData.Dispose()

            Return ddItems

        Catch ex As Exception

            ' The exception is logged before being rethrown.
            WriteErrLog.WriteErrLog(ex)
            Throw ex

        Finally

        End Try

    End Function
    ''' <summary>
    ''' Lists labels valid today: for mode 2 only SHITENRENKEI, otherwise those with use_kbn '1',
    ''' each with its report-type name. Unlike SelectPrintNoDropDownItems, no blank item is added.
    ''' </summary>
    Public Function SelectPrintItemsForGrid(ByVal argStartMode As Integer) As Controls.DropDownItems
        Dim ddItemList As New Controls.DropDownItems()
        Dim commandText As New StringBuilder()

        Try
            commandText.Append("select ")
            ' rtrim in SQL means the comprint_no values carry no trailing padding.
            commandText.Append("  rtrim(label.comprint_no) as comprint_no")
            commandText.Append(", label.comprint_eda_no")
            ' The same left(...,1000) expression is repeated in GROUP BY so the selected name
            ' column is part of the grouping.
            commandText.Append(", left(rep.report_type_nm,1000) as report_type_nm ")
            commandText.Append(" from ")
            commandText.Append(" T070PrtLblCnfMst label ")
            ' The left join keeps labels that have no T070DefLdgShtMst row; their name comes back
            ' NULL and ToString turns it into ''.
            commandText.Append(" left join T070DefLdgShtMst rep on (label.comprint_no = rep.comprint_no)")
            commandText.Append(" where ")
            ' Validity is today between RcdAplSttYmd and RcdAplTmtYmd, both ends inclusive, with
            ' today taken from the client clock as yyyyMMdd; the Access path builds the same test
            ' through ConvertSqlBetween.
            If SystemContext.SysInfo.SQLType = EnumSQLType.MSSQLServer Then
                commandText.AppendLine(SqlHelper.GetSqlCharForString(DateTime.Now.ToString("yyyyMMdd")) & _
                                       " between label.RcdAplSttYmd and label.RcdAplTmtYmd ")
            Else
                commandText.Append(SqlHelper.GetSqlCharForString(DateTime.Now.ToString("yyyyMMdd")) & _
                               SqlHelper.ConvertSqlBetween("label.RcdAplSttYmd", "label.RcdAplTmtYmd"))
            End If
            '支店連携の時のみ表示して、それ以外の時は非表示にする
            If argStartMode = 2 Then
                commandText.Append(" and label.comprint_no = 'SHITENRENKEI'")
            Else
                commandText.Append(" and label.use_kbn = '1'")
            End If
            ' GROUP BY collapses repeated label/report combinations, and ordering by number then
            ' branch number gives a stable list.
            commandText.Append(" group by ")
            commandText.Append("  label.comprint_no")
            commandText.Append(", label.comprint_eda_no")
            commandText.Append(",  left(rep.report_type_nm,1000) ")
            commandText.Append(" order by ")
            commandText.Append("label.comprint_no")
            commandText.Append(", label.comprint_eda_no")

            Dim dtsData As New DataTable()
            Using prdQuery As PreparedQuery = DataAccess.GetInstance.CreatePreparedQuery(commandText.ToString())
                ' Fill returns the row count; zero rows leave the list empty.
                If prdQuery.Fill(dtsData) > 0 Then

                    Dim strComprint_no, strReportType_nm As String

                    For Each distinctData As DataRow In dtsData.Rows
                        strComprint_no = distinctData.Item("comprint_no").ToString
                        strReportType_nm = distinctData.Item("report_type_nm").ToString.Trim
                        ddItemList.Add(strComprint_no, strReportType_nm)
                    Next
                End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try

        Return ddItemList
    End Function
    ''' <summary>
    ''' コンビニ印刷綴じ込み文データ取得処理
    ''' </summary>
    ''' <returns>コンビニ印刷No抽出結果</returns>
    ''' <remarks>コンビニ印刷No抽出結果を返す</remarks>
    Public Function SelectPrintNoDropDownItemsForGrid(ByVal argStartMode As Integer) As Dictionary(Of String, String)
        ' Converts the grid items into a Value-to-Text dictionary; Dictionary.Add throws on a
        ' repeated Value, so each item's value must be distinct.
        Dim ddItemsForGrid As Controls.DropDownItems
        ddItemsForGrid = SelectPrintItemsForGrid(argStartMode)

        Dim dicItems As New Dictionary(Of String, String)

        For Each ddItem As Controls.DropDownItem In ddItemsForGrid.GetCollection
            dicItems.Add(ddItem.Value, ddItem.Text)
        Next

        Return dicItems
    End Function

    ''' <summary>
    ''' メール文面取得処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetMstMailText() As DataRow

        ' Returns the mail text row for the current member, PC and login user.
        Dim strQuery As New StringBuilder
        Dim prepQuery As PreparedQuery = Nothing

        strQuery.AppendLine(" SELECT              ")
        strQuery.AppendLine(" *                   ")
        strQuery.AppendLine(" FROM  T070MstMailText    ")
        strQuery.AppendLine(" WHERE 1=1           ")
        strQuery.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        strQuery.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
        strQuery.AppendLine(" AND login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))


        Try
            prepQuery = DataAccess.GetInstance.CreatePreparedQuery(strQuery.ToString)
            Return prepQuery.GetFirstRow
        Catch ex As Exception
            Throw ex
        Finally
            If Not prepQuery Is Nothing Then
                prepQuery.Dispose()
            End If
        End Try

    End Function

#Region " 出荷処理 "

    ''' <summary>
    ''' 出荷処理
    ''' </summary>
    ''' <param name="argSyuyakuKanriNo"></param>
    ''' <remarks></remarks>
    Public Sub UpdateSyuyakuData(ByVal argSyuyakuKanriNo As String, ByVal argYusoKosuSyuyakuNo As String, ByVal argStartMode As Integer _
                                 , Optional ByVal argRecover As Boolean = False)
        ' Runs two passes, live rows (del_kbn '0') then deleted rows ('1'), numbering each set
        ' separately within the group.
        For delKbn As Integer = 0 To 1
            Dim strDelKbn As String = delKbn.ToString

            Dim dtsData As DataTable = Nothing
            ' An empty argSyuyakuKanriNo makes argYusoKosuSyuyakuNo the group key instead.
            If argSyuyakuKanriNo.Equals(String.Empty) Then
                dtsData = GetSyuyakuData(String.Empty, argYusoKosuSyuyakuNo, strDelKbn, argStartMode)
            Else
                dtsData = GetSyuyakuData(argSyuyakuKanriNo, String.Empty, strDelKbn, argStartMode)
            End If

            ' Holds the first row's tracking number of the current pass, reused as the
            ' representative for every row after it.
            Dim strTsuisekiNo As String = String.Empty
            For z As Integer = 0 To dtsData.Rows.Count - 1

                '追跡管理NO
                Dim strKanriNO As String = DBHelper.GetString(dtsData.Rows(z).Item("kanri_no"))

                '明細②
                Dim sbQuery As New System.Text.StringBuilder
                Dim prdQuery As PreparedQuery = Nothing

                sbQuery.Append(" update T070DpcPlnTrxHer_2 set ")
                ' A live group of exactly one is no longer a group, so yuso_kosu and
                ' yuso_kosu_eda_no are cleared. Otherwise each row gets the group size and its
                ' 1-based position in kanri_no order: three rows give (3,1), (3,2), (3,3). A
                ' deleted pass of one row still gets (1,1).
                If delKbn = 0 AndAlso dtsData.Rows.Count = 1 Then
                    sbQuery.Append("  yuso_kosu        = NULL")
                    sbQuery.Append(" ,yuso_kosu_eda_no = NULL")
                Else
                    sbQuery.Append("  yuso_kosu        = " & dtsData.Rows.Count.ToString)
                    sbQuery.Append(" ,yuso_kosu_eda_no = " & (z + 1).ToString)
                End If

                ' Updates are scoped by member, PC and kanri_no, and each statement runs on its
                ' own DataAccess.GetInstance call with no transaction opened here.
                sbQuery.Append(" where com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                sbQuery.Append(" and com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                sbQuery.Append(" and kanri_no = " & SqlHelper.GetSqlCharForString(strKanriNO))

                Try
                    prdQuery = DataAccess.GetInstance.CreatePreparedQuery(sbQuery.ToString)
                    prdQuery.ExecuteNoQuery()

                Catch ex As Exception
                    Throw ex
                Finally
                    If Not prdQuery Is Nothing Then
                        prdQuery.Dispose()
                    End If
                End Try

                '出荷モード時の追跡を更新
                If argStartMode = 1 Then
                    '明細③
                    sbQuery = New StringBuilder
                    sbQuery.Append(" UPDATE T070DpcPlnTrxHer_1 SET ")

                    ' Mode 1 only: a single live row clears daihyo_tsuiseki_no; otherwise every
                    ' row takes the first row's tsuiseki_no, with NULL read as ''.
                    If delKbn = 0 AndAlso dtsData.Rows.Count = 1 Then
                        sbQuery.Append(" daihyo_tsuiseki_no = NULL")
                    Else
                        '代表追跡NOは先頭の追跡NO
                        If z = 0 Then
                            strTsuisekiNo = Core.ReplaceNullValueAsString(dtsData.Rows(z).Item("tsuiseki_no"), String.Empty)
                        End If
                        sbQuery.Append(" daihyo_tsuiseki_no = " & SqlHelper.GetSqlCharForString(strTsuisekiNo))
                    End If
                    sbQuery.Append(" where com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                    sbQuery.Append(" and com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                    sbQuery.Append(" and kanri_no = " & SqlHelper.GetSqlCharForString(strKanriNO))

                    Try
                        prdQuery = DataAccess.GetInstance.CreatePreparedQuery(sbQuery.ToString)
                        prdQuery.ExecuteNoQuery()

                    Catch ex As Exception
                        Throw ex
                    Finally
                        If Not prdQuery Is Nothing Then
                            prdQuery.Dispose()
                        End If
                    End Try

                    '明細④
                    sbQuery = New StringBuilder
                    ' Also in mode 1, the send date is always cleared; the receive date is cleared
                    ' on recovery and set to the database date otherwise.
                    sbQuery.Append(" UPDATE T070DpcPlnTrxHer_3 SET ")
                    If argRecover Then
                        sbQuery.Append("  saki_renkeisoshin_ymd = NULL ")
                        sbQuery.Append(" ,saki_renkeijushin_ymd = NULL ")
                    Else
                        sbQuery.AppendLine("  saki_renkeisoshin_ymd = NULL ")
                        sbQuery.AppendLine(" ,saki_renkeijushin_ymd = " & SqlHelper.ConvertSqlDate())
                    End If
                    sbQuery.Append(" where com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                    sbQuery.Append(" and com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                    sbQuery.Append(" and kanri_no = " & SqlHelper.GetSqlCharForString(strKanriNO))

                    Try
                        prdQuery = DataAccess.GetInstance.CreatePreparedQuery(sbQuery.ToString)
                        prdQuery.ExecuteNoQuery()

                    Catch ex As Exception
                        Throw ex
                    Finally
                        If Not prdQuery Is Nothing Then
                            prdQuery.Dispose()
                        End If
                    End Try

                End If

            Next
        Next
    End Sub
    ''' <summary>
    ''' '出荷データを取得
    ''' </summary>
    ''' <param name="syuyaku_kanri_no"></param>
    ''' <param name="yuso_kosu_syuyaku_no"></param>
    ''' <param name="del_kbn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSyuyakuData(ByVal syuyaku_kanri_no As String, ByVal yuso_kosu_syuyaku_no As String, _
                                   ByVal del_kbn As String, ByVal argStartMode As Integer) As DataTable
        ' Convenience overload that always applies the mode's date filter.
        Return GetSyuyakuData(syuyaku_kanri_no, yuso_kosu_syuyaku_no, del_kbn, argStartMode, False)
    End Function
    ''' <summary>
    ''' '出荷データを取得
    ''' </summary>
    ''' <param name="syuyaku_kanri_no"></param>
    ''' <param name="yuso_kosu_syuyaku_no"></param>
    ''' <param name="del_kbn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSyuyakuData(ByVal syuyaku_kanri_no As String, ByVal yuso_kosu_syuyaku_no As String, _
                                   ByVal del_kbn As String, ByVal argStartMode As Integer, ByVal argIgnoreStartMode As Boolean) As DataTable
        ' Returns kanri_no and tsuiseki_no for one group and one del_kbn, joining the three header
        ' tables on all seven key columns, so there is one row per joined detail row.
        Dim res As New DataTable

        'SQLを組み立てその後格納する

        Dim prdQuery As PreparedQuery = Nothing
        Dim strQuery As New System.Text.StringBuilder

        '共通部

        'ヘッダーテーブル
        strQuery.Append(" select ")
        strQuery.Append(" h1.kanri_no ")
        strQuery.Append(" ,h1.tsuiseki_no ")
        ' The parentheses around the first join are the nesting Access needs for more than one
        ' join, and SQL Server accepts them as well.
        strQuery.Append(" from (T070DpcPlnTrxHer_1 as h1 ")
        strQuery.Append("  inner join T070DpcPlnTrxHer_2 as h2 ")
        strQuery.Append("  on (h1.com_member_id  = h2.com_member_id ")
        strQuery.Append("  and h1.com_pc_id      = h2.com_pc_id ")
        strQuery.Append("  and h1.login_group_id = h2.login_group_id ")
        strQuery.Append("  and h1.login_user_id  = h2.login_user_id ")
        strQuery.Append("  and h1.kanri_no       = h2.kanri_no ")
        strQuery.Append("  and h1.meisai_no      = h2.meisai_no ")
        strQuery.Append("  and h1.meisai_eda_no  = h2.meisai_eda_no ")
        strQuery.Append("  ) ")
        strQuery.Append("  ) inner join T070DpcPlnTrxHer_3 as h3 ")
        strQuery.Append("  on (h1.com_member_id  = h3.com_member_id ")
        strQuery.Append("  and h1.com_pc_id      = h3.com_pc_id ")
        strQuery.Append("  and h1.login_group_id = h3.login_group_id ")
        strQuery.Append("  and h1.login_user_id  = h3.login_user_id ")
        strQuery.Append("  and h1.kanri_no       = h3.kanri_no ")
        strQuery.Append("  and h1.meisai_no      = h3.meisai_no ")
        strQuery.Append("  and h1.meisai_eda_no  = h3.meisai_eda_no ")

        strQuery.Append("  ) ")

        '共通条件
        strQuery.Append(" where h1.com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        ' Scoped by member and PC only, not by login group.
        strQuery.Append(" and h1.com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))

        ' Each group key applies only when non-empty; passing both narrows by both.
        If Not syuyaku_kanri_no.Equals(String.Empty) Then
            strQuery.Append(" and h1.syuyaku_kanri_no = " & SqlHelper.GetSqlCharForString(syuyaku_kanri_no))
        End If

        If Not yuso_kosu_syuyaku_no.Equals(String.Empty) Then
            strQuery.Append(" and h2.yuso_kosu_syuyaku_no = " & SqlHelper.GetSqlCharForString(yuso_kosu_syuyaku_no))
        End If

        ' del_kbn is always applied, so one call returns either live or deleted rows, never both.
        strQuery.Append(" and h3.del_kbn = " & SqlHelper.GetSqlCharForString(del_kbn))


        '#1214　【関連】削除した場合に印刷後のデータだけを削除するべき
        'モードで制御
        '再移送された自動取消データを再移送wf等に残さない
        If Not argIgnoreStartMode Then
            ' Unless argIgnoreStartMode is set, rows must carry the mode's date: print date in
            ' mode 0, a send or receive date in mode 1, a send date in mode 2; other modes add
            ' nothing.
            Select Case argStartMode
                Case 0
                    '窓口
                    strQuery.Append(" AND h3.okuriprint_ymd IS NOT NULL ")
                Case 1
                    '出荷
                    strQuery.Append(" AND (h3.saki_renkeisoshin_ymd IS NOT NULL ")
                    strQuery.Append("   OR h3.saki_renkeijushin_ymd IS NOT NULL) ")
                Case 2
                    '支店連携
                    strQuery.Append(" AND h3.saki_renkeisoshin_ymd IS NOT NULL ")

            End Select
        End If
        ' This kanri_no order decides the branch numbering and the representative tracking number
        ' in UpdateSyuyakuData.
        strQuery.Append(" order by h1.kanri_no ")

        Try
            prdQuery = DataAccess.GetInstance.CreatePreparedQuery(strQuery.ToString)
            prdQuery.Fill(res)

        Catch ex As Exception

            Throw ex

        Finally

            If Not prdQuery Is Nothing Then
                prdQuery.Dispose()
            End If
        End Try

        Return res
    End Function

    ''' <summary>
    ''' 各種追跡Noのクリア
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearTsuisekiNo1(ByVal kanri_no As String _
                                , ByVal dAccess As DataAccess, ByVal argStartMode As Integer _
                                , Optional ByVal argSyuyaku As String = "", Optional ByVal argDts As DataTable = Nothing)

        ' Clears the tracking numbers in T070DpcPlnTrxHer_1 and their date in T070DpcPlnTrxHer_3,
        ' either for kanri_no alone or for every kanri_no in argDts.
        Dim strQuery As New StringBuilder
        Dim prdQuery As PreparedQuery = Nothing

        Dim dtsData As DataTable
        Try
            Dim strQueryWhere As New StringBuilder
            ' argSyuyaku is only tested for being blank; the group's rows themselves come from
            ' argDts.
            If argSyuyaku.Trim.Equals(String.Empty) Then
                strQueryWhere.AppendLine(" AND kanri_no = " & SqlHelper.GetSqlCharForString(kanri_no))
            Else
                dtsData = argDts
                If dtsData.Rows.Count > 0 Then
                    Dim strKanriNo As String = String.Empty
                    Dim strComma As String = String.Empty
                    For i As Integer = 0 To dtsData.Rows.Count - 1
                        strKanriNo &= strComma & SqlHelper.GetSqlCharForString(DBHelper.GetString(dtsData.Rows(i).Item("kanri_no")))
                        strComma = ","
                    Next
                    ' Same quoted IN list as LogicDelete; an empty argDts falls back to kanri_no.
                    strQueryWhere.AppendLine(" AND kanri_no in (" & strKanriNo & ")")
                Else
                    strQueryWhere.AppendLine(" AND kanri_no = " & SqlHelper.GetSqlCharForString(kanri_no))
                End If

            End If

            '各追跡No
            strQuery.AppendLine(" UPDATE T070DpcPlnTrxHer_1 SET ")
            strQuery.AppendLine("  tsuiseki_no = NULL ")
            strQuery.AppendLine(" ,daihyo_tsuiseki_no = NULL ")
            strQuery.AppendLine(" WHERE 1=1 ")
            '共通条件
            strQuery.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
            strQuery.AppendLine(" AND login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
            ' The same WHERE tail is used for both tables so the two updates cover the same
            ' records.
            strQuery.AppendLine(strQueryWhere.ToString)
            prdQuery = dAccess.CreatePreparedQuery(strQuery.ToString)
            prdQuery.ExecuteNoQuery()
            ' The first query is disposed before the variable is reused; Finally disposes the
            ' second.
            prdQuery.Dispose()

            '各追跡No(日付情報)
            strQuery = New StringBuilder
            strQuery.AppendLine(" UPDATE T070DpcPlnTrxHer_3 SET ")
            strQuery.AppendLine("  tsuiseki_no_ymd = NULL ")
            strQuery.AppendLine(" WHERE 1=1 ")
            '共通条件
            strQuery.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
            strQuery.AppendLine(" AND login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
            ' Both updates run on the caller's dAccess and so share its transaction if one is
            ' open.
            strQuery.AppendLine(strQueryWhere.ToString)
            prdQuery = dAccess.CreatePreparedQuery(strQuery.ToString)
            prdQuery.ExecuteNoQuery()

        Catch ex As Exception
            Throw ex
        Finally
            If Not prdQuery Is Nothing Then
                prdQuery.Dispose()
            End If
        End Try

    End Sub

#End Region

#Region " Private処理 "
    ''' <summary>
    ''' 運賃計算が可能な会員かチェックする
    ''' </summary>
    ''' <returns>True:処理できる状態 False:処理できない状態</returns>
    ''' <remarks></remarks>
    Public Shared Function CheckUnchinKahiAll(ByVal argStartMode As Integer) As Boolean
        ' Mode 0 is True when the current member and PC have a T070MemberLinDic row and a
        ' T070MemberFarPdtDic row, both valid today, joined on far_mot_cd, with shinnsei098 '1'.
        ' Mode 1 checks the account linked to the current user through
        ' T070MemberHndlngPlcLnkageDic. Any other mode returns False without querying.
        Dim blnResult As Boolean = False
        Dim prpData As PreparedQuery = Nothing
        Dim strQuery As New StringBuilder
        Select Case argStartMode
            Case 0

                strQuery.AppendLine(" select T070MemberLinDic.com_member_id  ")
                strQuery.AppendLine(" from T070MemberLinDic ")
                strQuery.AppendLine(" inner join T070MemberFarPdtDic ")
                strQuery.AppendLine(" on T070MemberLinDic.com_member_id = T070MemberFarPdtDic.com_member_id ")
                strQuery.AppendLine(" and T070MemberLinDic.com_pc_id = T070MemberFarPdtDic.com_pc_id ")
                strQuery.AppendLine(" and T070MemberLinDic.far_mot_cd = T070MemberFarPdtDic.far_mot_cd ")
                strQuery.AppendLine(" where 1=1 ")
                ' ConvertSqlDataToLng supplies today as a number, compared inclusively against
                ' both validity ends.
                strQuery.AppendLine(" and T070MemberLinDic.apl_stt_ymd <= " & SqlHelper.ConvertSqlDataToLng())
                strQuery.AppendLine(" and T070MemberLinDic.apl_tmt_ymd >= " & SqlHelper.ConvertSqlDataToLng())
                strQuery.AppendLine(" and T070MemberFarPdtDic.apl_stt_ymd <= " & SqlHelper.ConvertSqlDataToLng())
                strQuery.AppendLine(" and T070MemberFarPdtDic.apl_tmt_ymd >= " & SqlHelper.ConvertSqlDataToLng())
                strQuery.AppendLine(" and T070MemberLinDic.com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                strQuery.AppendLine(" and T070MemberLinDic.com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                strQuery.AppendLine(" and T070MemberFarPdtDic.shinnsei098 = '1' ")

                Try
                    Dim dtData As New DataTable
                    prpData = DataAccess.GetInstance.CreatePreparedQuery(strQuery.ToString)
                    prpData.Fill(dtData)
                    If dtData.Rows.Count > 0 Then
                        blnResult = True
                    End If

                Catch ex As Exception
                    If Not prpData Is Nothing Then
                        prpData.Dispose()
                    End If
                    Throw ex

                End Try
            Case 1

                strQuery.AppendLine(" select T070MemberLinDic.com_member_id  ")
                strQuery.AppendLine(" from ((T070MemberLinDic ")
                strQuery.AppendLine(" inner join T070MemberFarPdtDic ")
                strQuery.AppendLine(" on (T070MemberLinDic.com_member_id = T070MemberFarPdtDic.com_member_id ")
                strQuery.AppendLine(" and T070MemberLinDic.com_pc_id = T070MemberFarPdtDic.com_pc_id ")
                strQuery.AppendLine(" and T070MemberLinDic.far_mot_cd = T070MemberFarPdtDic.far_mot_cd)) ")
                ' The link table maps the current member, PC and user to a syu_ member, PC and
                ' user, and the joined T070MemberLinDic row is that syu_ account's, so mode 1
                ' tests the linked account rather than the current one.
                strQuery.AppendLine(" inner join T070MemberHndlngPlcLnkageDic ")
                strQuery.AppendLine(" on (T070MemberLinDic.com_member_id = T070MemberHndlngPlcLnkageDic.syu_com_member_id ")
                strQuery.AppendLine(" and T070MemberLinDic.com_pc_id = T070MemberHndlngPlcLnkageDic.syu_com_pc_id ")
                strQuery.AppendLine(" and T070MemberLinDic.login_user_id = T070MemberHndlngPlcLnkageDic.syu_login_user_id)) ")
                strQuery.AppendLine(" where 1=1 ")
                strQuery.AppendLine(" and T070MemberLinDic.apl_stt_ymd <= " & SqlHelper.ConvertSqlDataToLng())
                strQuery.AppendLine(" and T070MemberLinDic.apl_tmt_ymd >= " & SqlHelper.ConvertSqlDataToLng())
                strQuery.AppendLine(" and T070MemberFarPdtDic.apl_stt_ymd <= " & SqlHelper.ConvertSqlDataToLng())
                strQuery.AppendLine(" and T070MemberFarPdtDic.apl_tmt_ymd >= " & SqlHelper.ConvertSqlDataToLng())
                strQuery.AppendLine(" and T070MemberHndlngPlcLnkageDic.apl_stt_ymd <= " & SqlHelper.ConvertSqlDataToLng())
                strQuery.AppendLine(" and T070MemberHndlngPlcLnkageDic.apl_tmt_ymd >= " & SqlHelper.ConvertSqlDataToLng())
                strQuery.AppendLine(" and T070MemberHndlngPlcLnkageDic.com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                strQuery.AppendLine(" and T070MemberHndlngPlcLnkageDic.com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                strQuery.AppendLine(" and T070MemberHndlngPlcLnkageDic.login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
                strQuery.AppendLine(" and T070MemberFarPdtDic.shinnsei098 = '1' ")

                Try
                    Dim dtData As New DataTable
                    prpData = DataAccess.GetInstance.CreatePreparedQuery(strQuery.ToString)
                    prpData.Fill(dtData)
                    If dtData.Rows.Count > 0 Then
                        blnResult = True
                    End If

                Catch ex As Exception
                    If Not prpData Is Nothing Then
                        prpData.Dispose()
                    End If
                    Throw ex
                End Try
        End Select

        ' Also False when the query returns no rows.
        Return blnResult
    End Function

    ''' <summary>
    ''' Recalculates freight for the records staged under '420107M01P02V01_Unchin' for this machine
    ''' and writes the amounts back. argCount receives the row count; every branch and the catch add
    ''' one to exactly one of argSuccess or argError, so the two sum to argCount once the loop ends.
    ''' Progress text goes to argWtingForm.
    ''' </summary>
    Public Shared Sub UnchinUpdate(ByVal argWtingForm As WaitingForm, ByRef argCount As Integer, ByRef argSuccess As Integer, ByRef argError As Integer)

        ' Progress text changes only when the percentage crosses a multiple of this step.
        Const WTSTARTDIV As Integer = 10 'プログレスバー刻幅
        Dim dtsData1 As DataTable
        Dim dtsData2 As DataTable
        Dim dtsData3 As DataTable
        Dim intNow As Integer
        Dim intNext As Integer
        Dim strWhere As New StringBuilder

        '要望No1425 運賃計算処理木構造化対応
        dtsData1 = New DataTable
        dtsData2 = New DataTable
        dtsData3 = New DataTable
        ' The IN subquery reads the staged kanri_no values from value01.
        strWhere.AppendLine(" AND T070DpcPlnTrxHer_1.kanri_no IN ( ")
        strWhere.AppendLine("     SELECT value01 FROM T070WrkTblFwdDat ")
        strWhere.AppendLine("     WHERE machine_id = " & SqlHelper.GetSqlCharForString(SystemContext.MachineId))
        strWhere.AppendLine("     AND   process_id = " & SqlHelper.GetSqlCharForString("420107M01P02V01_Unchin"))
        strWhere.AppendLine(" ) ")
        ' Each read gets its own DataAccess.GetInstance call.
        dtsData1 = GetT070DpcPlnTrxHerData1(DataAccess.GetInstance, strWhere.ToString, String.Empty)
        dtsData2 = GetT070DpcPlnTrxHerData2(DataAccess.GetInstance, strWhere.ToString, String.Empty)
        dtsData3 = GetT070DpcPlnTrxHerData3(DataAccess.GetInstance, strWhere.ToString, String.Empty)

        'メインデータとサブデータを統合
        If dtsData1.Rows.Count > 0 Then
            'キー設定
            dtsData1.PrimaryKey = New DataColumn() {dtsData1.Columns("primary_key")}
            ' Same keyed merge as the search, joining body and sub-data onto each main row.
            dtsData1.AcceptChanges()
            dtsData2.PrimaryKey = New DataColumn() {dtsData2.Columns("primary_key")}
            dtsData2.AcceptChanges()
            dtsData3.PrimaryKey = New DataColumn() {dtsData3.Columns("primary_key")}
            dtsData3.AcceptChanges()
            'データマージ
            dtsData1.Merge(dtsData2)
            dtsData1.AcceptChanges()
            dtsData1.Merge(dtsData3)
            dtsData1.AcceptChanges()
        End If

        argCount = dtsData1.Rows.Count
        argSuccess = 0
        argError = 0
        ' Caches are reset at each run, so amounts and reference data are looked up fresh per
        ' batch but reused within it.
        m_hUnchinParamYupack = Nothing
        m_hUnchinParamYubin = Nothing
        m_BizEx = New Biz.BizCommonEx
        m_OfficeData = New Hashtable
        m_PrintNoData = New Hashtable
        m_JigyoshoShishobakoKbn = New Hashtable
        Dim intProcessed As Integer = 0
        ' Starting at -1 makes the first processed row always produce a message, '0%' or higher.
        intNow = -1
        For Each dtr As DataRow In dtsData1.Rows
            Try
                '更新対象
                Dim htHead As New Dictionary(Of String, Object)
                Dim htBody As New Dictionary(Of String, Object)
                Dim htYupack As New Dictionary(Of String, Object)
                ' htHead holds the seven key columns that become the WHERE clause of each
                ' UpdateTable call; all are strings, with NULL turned into ''.
                htHead.Add("com_member_id", Core.ReplaceNullValueAsString(dtr.Item("com_member_id"), String.Empty))
                htHead.Add("com_pc_id", Core.ReplaceNullValueAsString(dtr.Item("com_pc_id"), String.Empty))   '#1640 端末ID対応
                htHead.Add("login_group_id", Core.ReplaceNullValueAsString(dtr.Item("login_group_id"), String.Empty))
                htHead.Add("login_user_id", Core.ReplaceNullValueAsString(dtr.Item("login_user_id"), String.Empty))
                htHead.Add("kanri_no", Core.ReplaceNullValueAsString(dtr.Item("kanri_no"), String.Empty))
                htHead.Add("meisai_no", Core.ReplaceNullValueAsString(dtr.Item("meisai_no"), String.Empty))
                htHead.Add("meisai_eda_no", Core.ReplaceNullValueAsString(dtr.Item("meisai_eda_no"), String.Empty))

                Dim strYubinSbt As String = Core.ReplaceNullValueAsString(dtr.Item("yubin_sbt"), String.Empty)
                ' A record with haikan_sagyo_ymd set is neither calculated nor updated and counts
                ' as an error.
                If Not String.IsNullOrEmpty(Core.ReplaceNullValueAsString(dtr.Item("haikan_sagyo_ymd"), String.Empty)) Then
                    '#1205 【仮】運賃計算処理についてエラーが発生した場合のエラー件数カウントについての不具合
                    argError += 1
                ElseIf strYubinSbt = "0" Then
                    'ゆうパック計算
                    Dim unchinResult As YuPackUnchinResult = CalculateYuPackUnchin(dtr)
                    ' On success the twelve ゆうパック amounts are written to T070DpcPlnTrxHer_3.
                    If unchinResult.Result Then
                        '計算OK
                        htYupack.Add("unchin_amn", unchinResult.Unchin_amn)
                        htYupack.Add("fukurounchin_amn", unchinResult.fukurounchin_amn)
                        htYupack.Add("kihonryokin_amn", unchinResult.Kihonryokin_amn)
                        htYupack.Add("warimashi_amn", unchinResult.Warimashi_amn)
                        htYupack.Add("horei_amn", unchinResult.horei_amn)
                        htYupack.Add("waribiki_amn", unchinResult.Waribiki_amn)
                        htYupack.Add("yuubinsyokei_amn", unchinResult.Yuubinsyokei_amn)
                        htYupack.Add("daibiki_hikikae_amn", unchinResult.Daibiki_hikikae_amn)
                        htYupack.Add("chosei_amn", unchinResult.chosei_amn)
                        htYupack.Add("sonota_amn", unchinResult.Sonota_amn)
                        htYupack.Add("unchinshohizei_amn", unchinResult.unchinshohizei_amn)
                        htYupack.Add("ryosyu_amn", unchinResult.Ryosyu_amn)
                        UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_3", htYupack, htHead)
                        argSuccess += 1
                    Else
                        '計算NG
                        htYupack.Add("unchin_amn", 0)
                        htYupack.Add("fukurounchin_amn", 0)
                        htYupack.Add("kihonryokin_amn", 0)
                        htYupack.Add("warimashi_amn", 0)
                        htYupack.Add("horei_amn", 0)
                        htYupack.Add("waribiki_amn", 0)
                        htYupack.Add("yuubinsyokei_amn", 0)
                        htYupack.Add("daibiki_hikikae_amn", 0)
                        htYupack.Add("chosei_amn", 0)
                        htYupack.Add("sonota_amn", 0)
                        htYupack.Add("unchinshohizei_amn", 0)
                        htYupack.Add("ryosyu_amn", 0)
                        UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_3", htYupack, htHead)
                        argError += 1

                    End If
                Else
                    'ゆうパック以外の規格内計算
                    Dim Juryo As Long = Core.ReplaceNullValueAsLong(dtr.Item("shohin_jyuryo_amn").ToString.Replace(",", String.Empty), 0)
                    ' Other mail types are calculated only with a positive weight or yubin_sbt
                    ' '9'; commas are removed from the weight text first, so '1,200' becomes
                    ' '1200' before conversion.
                    If Juryo > 0 OrElse strYubinSbt = "9" Then
                        Dim unchinResult As YubinUnchinResult = CalculateYubinUnchin(dtr)
                        If unchinResult.Result Then
                            '計算OK
                            htYupack.Add("daibiki_hikikae_amn", unchinResult.daibiki_hikikae_amn)
                            htYupack.Add("kakitome_amn", unchinResult.kakitome_amn)
                            htYupack.Add("kihonryokin_amn", unchinResult.kihonryokin_amn)
                            htYupack.Add("ryosyu_amn", unchinResult.ryosyu_amn)
                            htYupack.Add("sokutatsushitei_amn", unchinResult.sokutatsushitei_amn)
                            htYupack.Add("sonota_amn", unchinResult.sonota_amn)
                            htYupack.Add("unchin_amn", unchinResult.unchin_amn)
                            htYupack.Add("waribiki_amn", unchinResult.waribiki_amn)
                            htYupack.Add("warimashi_amn", unchinResult.warimashi_amn)
                            htYupack.Add("yuubinsyokei_amn", unchinResult.yuubinsyokei_amn)
                            ' sikichi_jyuryo_amn is written to shikii_jyuryo in
                            ' T070DpcPlnTrxHer_2, the only value that goes to that table.
                            htBody.Add("shikii_jyuryo", unchinResult.sikichi_jyuryo_amn)
                            UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_2", htBody, htHead)
                            UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_3", htYupack, htHead)
                            argSuccess += 1
                        Else
                            '計算NG
                            htYupack.Add("daibiki_hikikae_amn", 0)
                            htYupack.Add("kakitome_amn", 0)
                            htYupack.Add("kihonryokin_amn", 0)
                            htYupack.Add("ryosyu_amn", 0)
                            htYupack.Add("sokutatsushitei_amn", 0)
                            htYupack.Add("sonota_amn", 0)
                            htYupack.Add("unchin_amn", 0)
                            htYupack.Add("waribiki_amn", 0)
                            htYupack.Add("warimashi_amn", 0)
                            htYupack.Add("yuubinsyokei_amn", 0)
                            htBody.Add("shikii_jyuryo", 0)
                            UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_2", htBody, htHead)
                            UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_3", htYupack, htHead)
                            argError += 1
                        End If
                    Else
                        '計算NG
                        htYupack.Add("daibiki_hikikae_amn", 0)
                        htYupack.Add("kakitome_amn", 0)
                        htYupack.Add("kihonryokin_amn", 0)
                        htYupack.Add("ryosyu_amn", 0)
                        htYupack.Add("sokutatsushitei_amn", 0)
                        htYupack.Add("sonota_amn", 0)
                        htYupack.Add("unchin_amn", 0)
                        htYupack.Add("waribiki_amn", 0)
                        htYupack.Add("warimashi_amn", 0)
                        htYupack.Add("yuubinsyokei_amn", 0)
                        htBody.Add("shikii_jyuryo", 0)
                        UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_2", htBody, htHead)
                        UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_3", htYupack, htHead)
                        argError += 1
                    End If

                End If
            Catch ex As Exception
                ' Errors are logged per row with a second argument of False, and the loop carries
                ' on with the next record.
                WriteErrLog.WriteErrLog(ex, False)
                argError += 1
            End Try

            ' Example with 25 rows: row 1 gives 100 \ 25 = 4, bucket 0, shown as '0%'; row 3 gives
            ' 12, bucket 1, '10%'; row 4 gives 16, same bucket, no message; row 5 gives 20, '20%'.
            ' Rows.Count cannot be zero inside the loop.
            intProcessed += 1
            '進捗表示
            intNext = (intProcessed * 100) \ dtsData1.Rows.Count
            If intNext \ WTSTARTDIV <> intNow Then
                intNow = intNext \ WTSTARTDIV
                argWtingForm.SetMessage("運賃計算処理中．．．" & (intNow * WTSTARTDIV).ToString & "%")
            End If
        Next

    End Sub
    ''' <summary>
    ''' Builds a YuPackUnchinParameter from the merged row plus reference lookups and returns the
    ''' calculator's result, reusing a cached result when the parameters match a row already done in
    ''' this batch.
    ''' </summary>
    Private Shared Function CalculateYuPackUnchin(ByVal head As DataRow) As YuPackUnchinResult

        Dim unchinResult As YuPackUnchinResult = Nothing

        If m_hUnchinParamYupack Is Nothing Then
            m_hUnchinParamYupack = New Hashtable
        End If
        Dim hassouYmd As String
        Dim yuPackUnchinParam As New YuPackUnchinParameter

        yuPackUnchinParam.hassou_ymd = Core.ReplaceNullValueAsString(head.Item("haisoyoteidd_ymd"), String.Empty).Trim


        Dim bolResult As Boolean = False
        Dim drwData As DataRow = Nothing
        Dim drwSitenrenkei As DataTable = Nothing
        Dim dtsShitenData As New DataTable
        Dim dtsData As New DataTable
        Dim strDaibiki As String = String.Empty

        ' CreateTransactionStructure turns the row into the structure the m_BizEx lookups take.
        Dim header As T070DpcPlnTrxData = CreateTransactionStructure(head)

        '同梱チェック追加
        Dim blnOufu As Boolean = False
        ' field_yobi05 '1' sets over_25kg_kbn to '2' on this per-call structure only; it feeds the
        ' lookup below, while the parameter's own over_25kg_kbn is set to '0' later regardless.
        If Core.ReplaceNullValueAsString(header.Head.field_yobi05, "").Trim = "1" Then
            header.Head.over_25kg_kbn = "2"
        End If

        ' input_kbn picks the lookup: '1' and '3' use GetDaibikiKbnStandard, '5'
        ' GetDaibikiKbnSyukka, '7' GetDaibikiKbnShitenCyokusetsu or GetDaibikiKbnZenkoku by
        ' syuka_renkei_kbn. Any other value leaves bolResult False.
        Select Case header.Head.input_kbn
            Case "1", "3" '依頼又は持込
                bolResult = m_BizEx.GetDaibikiKbnStandard(header, drwData, drwSitenrenkei, strDaibiki, Biz.BizCommonEx.GETKIND.UNCHIN)
            Case "5" '出荷
                bolResult = m_BizEx.GetDaibikiKbnSyukka(header, drwData, drwSitenrenkei, strDaibiki, Biz.BizCommonEx.GETKIND.UNCHIN)
            Case "7" '支店連携
                Select Case header.Head.syuka_renkei_kbn
                    Case "1" '支店連携
                        '支店
                        bolResult = m_BizEx.GetDaibikiKbnShitenCyokusetsu(header, drwData, drwSitenrenkei, dtsShitenData, strDaibiki, Biz.BizCommonEx.GETKIND.UNCHIN)
                    Case "2" '物生システム連携
                        'T070shpbchlnk_dic
                        bolResult = m_BizEx.GetDaibikiKbnZenkoku(header, drwData, drwSitenrenkei, dtsShitenData, dtsData, strDaibiki, Biz.BizCommonEx.GETKIND.UNCHIN)
                    Case Else
                End Select
            Case Else
        End Select

        ' After a successful lookup, the first rows of drwSitenrenkei and, for input_kbn '7', of
        ' dtsShitenData or dtsData supply the codes below, and drwData supplies kamotsu_shohin_cd.
        If bolResult = True Then
            '何かしら引当があり
            Dim strSikinaieValue As String = drwSitenrenkei.Rows(0).Item("fpd_shinnsei098").ToString
            ' fpd_shinnsei098 '1' sets blnOufu, which decides between the full calculation and
            ' CalculateUnchinNG at the end.
            If strSikinaieValue = "1" Then
                blnOufu = True
            End If

            ' Outside input_kbn '7', codes come from drwSitenrenkei, and the sender's JIS codes
            ' come from the T021Office row for fd_LbrCorCod and fd_LbrOBsCod, read through
            ' m_OfficeData.
            If header.Head.input_kbn <> "7" Then
                '通常
                yuPackUnchinParam.kamotsushohin_cd = Core.ReplaceNullValueAsString(drwData.Item("kamotsu_shohin_cd"), String.Empty)
                yuPackUnchinParam.EntCod = Core.ReplaceNullValueAsString(drwSitenrenkei.Rows(0).Item("fpd_ent_cod"), String.Empty)
                yuPackUnchinParam.BEsCod = Core.ReplaceNullValueAsString(drwSitenrenkei.Rows(0).Item("fpd_bes_cod"), String.Empty)
                yuPackUnchinParam.Dep001Cod = Core.ReplaceNullValueAsString(drwSitenrenkei.Rows(0).Item("fpd_dep001_cod"), String.Empty)
                yuPackUnchinParam.Dep002Cod = Core.ReplaceNullValueAsString(drwSitenrenkei.Rows(0).Item("fpd_dep002_cod"), String.Empty)
                Dim bolExists As Boolean = False

                Dim strCorCod As String = Core.ReplaceNullValueAsString(drwSitenrenkei.Rows(0).Item("fd_LbrCorCod").ToString, String.Empty)
                Dim strOBsCod As String = Core.ReplaceNullValueAsString(drwSitenrenkei.Rows(0).Item("fd_LbrOBsCod").ToString, String.Empty)
                ' The cache key joins the two office codes with '|', for example 'A|B'.
                Dim officeData As Object = m_OfficeData.Item(strCorCod + "|" + strOBsCod)
                If officeData Is Nothing Then
                    Dim office As New T021Office
                    Dim dtsOfficeData As DataTable = office.GetT021OfficeData(strCorCod, strOBsCod)
                    If dtsOfficeData.Rows.Count > 0 Then
                        yuPackUnchinParam.sashidashi_ken_jis = Core.ReplaceNullValueAsString(dtsOfficeData.Rows(0).Item("AllPfcCod"), String.Empty)
                        yuPackUnchinParam.sashidashi_shiku_jis = Core.ReplaceNullValueAsString(dtsOfficeData.Rows(0).Item("CtyDivWadTwnVlgCod"), String.Empty)
                        ' Only a found row is cached; a miss leaves both sender JIS fields empty.
                        m_OfficeData.Add(strCorCod + "|" + strOBsCod, dtsOfficeData.Rows(0))
                    Else
                        yuPackUnchinParam.sashidashi_ken_jis = String.Empty
                        yuPackUnchinParam.sashidashi_shiku_jis = String.Empty
                    End If
                Else
                    Dim dtrFromHash As DataRow = DirectCast(officeData, DataRow)
                    yuPackUnchinParam.sashidashi_ken_jis = Core.ReplaceNullValueAsString(dtrFromHash.Item("AllPfcCod"), String.Empty)
                    yuPackUnchinParam.sashidashi_shiku_jis = Core.ReplaceNullValueAsString(dtrFromHash.Item("CtyDivWadTwnVlgCod"), String.Empty)
                End If

            Else
                ' syuka_renkei_kbn '1' takes its codes and sender codes from dtsShitenData
                ' (shop_cop_cd, shop_cd); any other value takes codes from drwSitenrenkei and
                ' sender codes from dtsData (InChrgCorCod, InChrgOBsCod).
                If header.Head.syuka_renkei_kbn = "1" Then
                    '支店連携
                    yuPackUnchinParam.kamotsushohin_cd = Core.ReplaceNullValueAsString(drwData.Item("kamotsu_shohin_cd"), String.Empty)
                    yuPackUnchinParam.EntCod = Core.ReplaceNullValueAsString(dtsShitenData.Rows(0).Item("ent_cod"), String.Empty)
                    yuPackUnchinParam.BEsCod = Core.ReplaceNullValueAsString(dtsShitenData.Rows(0).Item("bes_cod"), String.Empty)
                    yuPackUnchinParam.Dep001Cod = Core.ReplaceNullValueAsString(dtsShitenData.Rows(0).Item("dep001_cod"), String.Empty)
                    yuPackUnchinParam.Dep002Cod = Core.ReplaceNullValueAsString(dtsShitenData.Rows(0).Item("dep002_cod"), String.Empty)
                    If dtsShitenData.Rows.Count > 0 Then
                        yuPackUnchinParam.sashidashi_ken_jis = Core.ReplaceNullValueAsString(dtsShitenData.Rows(0).Item("shop_cop_cd"), String.Empty)
                        yuPackUnchinParam.sashidashi_shiku_jis = Core.ReplaceNullValueAsString(dtsShitenData.Rows(0).Item("shop_cd"), String.Empty)
                    Else
                        yuPackUnchinParam.sashidashi_ken_jis = String.Empty
                        yuPackUnchinParam.sashidashi_shiku_jis = String.Empty
                    End If
                Else
                    '物生システム連携
                    yuPackUnchinParam.kamotsushohin_cd = Core.ReplaceNullValueAsString(drwData.Item("kamotsu_shohin_cd"), String.Empty)
                    yuPackUnchinParam.EntCod = Core.ReplaceNullValueAsString(drwSitenrenkei.Rows(0).Item("fpd_ent_cod"), String.Empty)
                    yuPackUnchinParam.BEsCod = Core.ReplaceNullValueAsString(drwSitenrenkei.Rows(0).Item("fpd_bes_cod"), String.Empty)
                    yuPackUnchinParam.Dep001Cod = Core.ReplaceNullValueAsString(drwSitenrenkei.Rows(0).Item("fpd_dep001_cod"), String.Empty)
                    yuPackUnchinParam.Dep002Cod = Core.ReplaceNullValueAsString(drwSitenrenkei.Rows(0).Item("fpd_dep002_cod"), String.Empty)
                    If dtsData.Rows.Count > 0 Then
                        yuPackUnchinParam.sashidashi_ken_jis = Core.ReplaceNullValueAsString(dtsData.Rows(0).Item("InChrgCorCod"), String.Empty)
                        yuPackUnchinParam.sashidashi_shiku_jis = Core.ReplaceNullValueAsString(dtsData.Rows(0).Item("InChrgOBsCod"), String.Empty)
                    Else
                        yuPackUnchinParam.sashidashi_ken_jis = String.Empty
                        yuPackUnchinParam.sashidashi_shiku_jis = String.Empty
                    End If
                End If


            End If


            ' Cash-on-delivery mapping when daibiki_sbt is '1': strDaibiki '2' gives daibiki '1'
            ' and tudodai '0', flipped to '0' and '1' when the print_no's label row has yobi9_kbn
            ' '1'; strDaibiki '1' gives '0' and '1'; any other strDaibiki leaves both unassigned
            ' here. Without cash-on-delivery both are '0'.
            If header.Head.daibiki_sbt = "1" Then

                If strDaibiki = "2" Then
                    yuPackUnchinParam.daibiki_sbt = "1"
                    yuPackUnchinParam.tudodai_sbt = "0"
                    If Not header.Head.print_no.Equals(String.Empty) Then
                        ' The print_no row is cached in m_PrintNoData; a print_no with no row is
                        ' queried again each time.
                        Dim printData As Object = m_PrintNoData.Item(header.Head.print_no)
                        If printData Is Nothing Then
                            Dim dtrPrintData As DataTable = T070PrtLblCnfMst.GetPrintNoData(header, header.Head.print_no)
                            If dtrPrintData.Rows.Count > 0 Then
                                If Core.ReplaceNullValueAsString(dtrPrintData.Rows(0).Item("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                                    yuPackUnchinParam.daibiki_sbt = "0"
                                    yuPackUnchinParam.tudodai_sbt = "1"
                                End If
                                m_PrintNoData.Add(header.Head.print_no, dtrPrintData.Rows(0))
                            End If
                        Else
                            Dim dtrPrintData As DataRow = DirectCast(printData, DataRow)
                            If Core.ReplaceNullValueAsString(dtrPrintData.Item("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                                yuPackUnchinParam.daibiki_sbt = "0"
                                yuPackUnchinParam.tudodai_sbt = "1"
                            End If
                        End If
                    End If
                ElseIf strDaibiki = "1" Then
                    yuPackUnchinParam.daibiki_sbt = "0"
                    yuPackUnchinParam.tudodai_sbt = "1"
                End If
            Else
                yuPackUnchinParam.daibiki_sbt = "0"
                yuPackUnchinParam.tudodai_sbt = "0"
            End If

        Else
            '何もなければ
            yuPackUnchinParam.kamotsushohin_cd = ""
            ' With no lookup result every code is blank and blnOufu stays False, so the result
            ' will come from CalculateUnchinNG.
            yuPackUnchinParam.EntCod = ""
            yuPackUnchinParam.BEsCod = ""
            yuPackUnchinParam.Dep001Cod = ""
            yuPackUnchinParam.Dep002Cod = ""
            yuPackUnchinParam.sashidashi_ken_jis = String.Empty
            yuPackUnchinParam.sashidashi_shiku_jis = String.Empty
            yuPackUnchinParam.daibiki_sbt = ""
            yuPackUnchinParam.tudodai_sbt = ""


        End If

        Dim strGetJis As String = String.Empty
        ' ShrJIS_GetJis derives a code from the delivery phone and address lines and returns it in
        ' strGetJis.
        Call SearchJisBridge.ShrJIS_GetJis(Core.ReplaceNullValueAsString(header.Head.todoke_kokyaku_tel, ""), _
                                                Core.ReplaceNullValueAsString(header.Head.todoke_kokyaku_adr1, ""), _
                                                Core.ReplaceNullValueAsString(header.Head.todoke_kokyaku_adr2, ""), _
                                                Core.ReplaceNullValueAsString(header.Head.todoke_kokyaku_adr3, ""), _
                                                strGetJis)

        If Not String.IsNullOrEmpty(strGetJis) AndAlso strGetJis <> "00000000000" AndAlso strGetJis.Length = 11 Then
            yuPackUnchinParam.todoke_jis_cd = strGetJis.Substring(0, 8)
        Else
            yuPackUnchinParam.todoke_jis_cd = String.Empty
        End If

        ' motochaku_sbt comes from the merged row as stored, not from the transaction structure.
        yuPackUnchinParam.motochaku_sbt = Core.ReplaceNullValueAsString(head.Item("motochaku_sbt"), String.Empty).Trim

        yuPackUnchinParam.oufuku_sbt = "0"
        Dim fukuroSyukaYMD As String = Core.ReplaceNullValueAsString(head.Item("fukurosyuka_ymd"), String.Empty).Trim
        Dim dte As DateTime = DateTime.Now
        ' oufuku_sbt becomes '1' when fukurosyuka_ymd parses as yyyyMMdd or yyyy/MM/dd; the parsed
        ' date itself is not used.
        If DateTime.TryParseExact(fukuroSyukaYMD, {"yyyyMMdd", "yyyy/MM/dd"}, _
                                  CultureInfo.CurrentCulture, _
                                  DateTimeStyles.AssumeLocal, _
                                  dte) Then
            yuPackUnchinParam.oufuku_sbt = "1"
        End If

        ' These flags default to '0' when NULL.
        yuPackUnchinParam.horei_sbt = Core.ReplaceNullValueAsString(head.Item("horei_sbt"), "0").Trim

        yuPackUnchinParam.kukoriyo_kbn = Core.ReplaceNullValueAsString(head.Item("kukoriyo_kbn"), "0").Trim
        yuPackUnchinParam.leisure_kbn = Core.ReplaceNullValueAsString(head.Item("leisure_kbn"), "0").Trim

        yuPackUnchinParam.kakitome_security_sbt = Core.ReplaceNullValueAsString(head.Item("kakitome_security_sbt"), "0").Trim
        ' honnin_sbt, over_25kg_kbn and yupack_suryowari_kbn are fixed at '0' whatever the row
        ' holds.
        yuPackUnchinParam.honnin_sbt = "0"

        yuPackUnchinParam.over_25kg_kbn = "0"

        'サイズ区分
        yuPackUnchinParam.size_kbn = Core.ReplaceNullValueAsString(head.Item("size_kbn"), String.Empty).Trim

        ' yuso_kosu defaults to 1 when NULL.
        yuPackUnchinParam.yuso_kosu = Core.ReplaceNullValueAsInteger(head.Item("yuso_kosu"), 1)

        yuPackUnchinParam.daibiki_shinadai_kingaku = Core.ReplaceNullValueAsInteger(head.Item("daibiki_shinadai_kingaku"), 0)
        yuPackUnchinParam.daibiki_shinashohizei_kingaku = Core.ReplaceNullValueAsInteger(head.Item("daibiki_shinashohizei_kingaku"), 0)

        yuPackUnchinParam.sashidashi_kbn = Core.ReplaceNullValueAsString(head.Item("sashidashi_kbn"), "0").Trim

        yuPackUnchinParam.yupack_oufukuwari_kbn = Core.ReplaceNullValueAsString(head.Item("yupack_oufukuwari_kbn"), "0").Trim
        yuPackUnchinParam.yupack_suryowari_kbn = "0"
        yuPackUnchinParam.yupack_fukusuwari_kbn = Core.ReplaceNullValueAsString(head.Item("yupack_fukusuwari_kbn"), "0").Trim
        yuPackUnchinParam.yupack_doitsuwari_kbn = Core.ReplaceNullValueAsString(head.Item("yupack_doitsuwari_kbn"), "0").Trim
        yuPackUnchinParam.yupack_seisakuwari_kbn = Core.ReplaceNullValueAsString(head.Item("yupack_seisakuwari_kbn"), "0").Trim


        ' The cache key is rebuilt for the lookup, the store and the read; NG results are stored
        ' too.
        If m_hUnchinParamYupack.Item(YupackUnchinParameterToString(yuPackUnchinParam)) Is Nothing Then
            If blnOufu Then
                unchinResult = UnchinCalculator.CalculateYuPackUnchin(yuPackUnchinParam)
            Else
                ' Without blnOufu, CalculateUnchinNG produces the result, cast back to
                ' YuPackUnchinResult for the caller.
                Dim iur As IUnchinResult = UnchinCalculator.CalculateUnchinNG(yuPackUnchinParam)
                unchinResult = DirectCast(iur, YuPackUnchinResult)
            End If
            m_hUnchinParamYupack.Add(YupackUnchinParameterToString(yuPackUnchinParam), unchinResult)
        Else
            unchinResult = DirectCast(m_hUnchinParamYupack.Item(YupackUnchinParameterToString(yuPackUnchinParam)), YuPackUnchinResult)
        End If

        Return unchinResult
    End Function
    ''' <summary>
    ''' Joins 29 parameter fields, each preceded by '|', into the cache key; any field that affects
    ''' the result has to appear here, or two different rows could share one cached result.
    ''' </summary>
    Private Shared Function YupackUnchinParameterToString(ByVal param As YuPackUnchinParameter) As String
        Dim strKey As String = String.Empty
        With param
            ' The key starts like '|hassou|Ent|BEs|...'; empty fields still add their '|', which
            ' keeps each field at a fixed position.
            strKey &= "|" & .hassou_ymd
            strKey &= "|" & .EntCod
            strKey &= "|" & .BEsCod
            strKey &= "|" & .Dep001Cod
            strKey &= "|" & .Dep002Cod
            strKey &= "|" & .sashidashi_ken_jis
            strKey &= "|" & .sashidashi_shiku_jis
            strKey &= "|" & .todoke_jis_cd
            strKey &= "|" & .kamotsushohin_cd
            strKey &= "|" & .motochaku_sbt
            strKey &= "|" & .oufuku_sbt
            strKey &= "|" & .daibiki_sbt
            strKey &= "|" & .tudodai_sbt
            strKey &= "|" & .horei_sbt
            strKey &= "|" & .kukoriyo_kbn
            strKey &= "|" & .leisure_kbn
            strKey &= "|" & .kakitome_security_sbt
            strKey &= "|" & .honnin_sbt
            strKey &= "|" & .over_25kg_kbn
            strKey &= "|" & .size_kbn
            strKey &= "|" & .yuso_kosu.ToString
            strKey &= "|" & .daibiki_shinadai_kingaku.ToString
            strKey &= "|" & .daibiki_shinashohizei_kingaku.ToString
            strKey &= "|" & .sashidashi_kbn
            strKey &= "|" & .yupack_oufukuwari_kbn
            strKey &= "|" & .yupack_suryowari_kbn
            strKey &= "|" & .yupack_fukusuwari_kbn
            strKey &= "|" & .yupack_doitsuwari_kbn
            strKey &= "|" & .yupack_seisakuwari_kbn

        End With
        Return strKey
    End Function

    ''' <summary>
    ''' Builds a YubinUnchinParameter from the row, the session and reference lookups, then returns
    ''' a cached or freshly calculated result.
    ''' </summary>
    Private Shared Function CalculateYubinUnchin(ByVal head As DataRow) As YubinUnchinResult

        Dim unchinResult As YubinUnchinResult = Nothing
        ' The first call of each batch loads code list '65' at the same time as it creates the
        ' cache.
        If m_hUnchinParamYubin Is Nothing Then
            m_Atsusa = T070SigStgMst.GetCodeList("65")
            m_hUnchinParamYubin = New Hashtable
        End If

        Dim yubinUnchinParam As New YubinUnchinParameter

        yubinUnchinParam.hassou_ymd = Core.ReplaceNullValueAsString(head.Item("haisoyoteidd_ymd"), String.Empty).Trim
        yubinUnchinParam.com_member_id = SystemContext.ComMemberID
        yubinUnchinParam.com_pc_id = SystemContext.ComPcID
        If String.IsNullOrEmpty(SystemContext.LoginGroupID.Trim) Then
            ' A blank login group is replaced by 30 'Z' characters.
            yubinUnchinParam.login_group_id = String.Empty.PadRight(30, "Z"c)
        Else
            yubinUnchinParam.login_group_id = SystemContext.LoginGroupID
        End If
        yubinUnchinParam.login_user_id = SystemContext.LoginUserID

        ' yubin_sbt defaults to '2' when NULL.
        yubinUnchinParam.yubin_sbt = Core.ReplaceNullValueAsString(head.Item("yubin_sbt"), "2").Trim

        ' yumail_spsiyo_kbn and haiten_area are fixed at '0'.
        yubinUnchinParam.yumail_spsiyo_kbn = "0"
        yubinUnchinParam.kakitome_security_sbt = Core.ReplaceNullValueAsString(head.Item("kakitome_security_sbt"), "0").Trim
        yubinUnchinParam.haitatsushitei_sbt = Core.ReplaceNullValueAsString(head.Item("haitatsushitei_sbt"), "0").Trim
        yubinUnchinParam.daibiki_sbt = Core.ReplaceNullValueAsString(head.Item("daibiki_sbt"), "0").Trim
        yubinUnchinParam.haiten_area = "0"
        yubinUnchinParam.haitatsushitei_yobi_sbt = Core.ReplaceNullValueAsString(head.Item("haitatsushitei_yobi_sbt"), String.Empty).Trim

        Dim todoke_kokyaku_zip As String = Core.ReplaceNullValueAsString(head.Item("todoke_kokyaku_zip"), String.Empty).Trim
        ' jigyoshoshishobako_kbn comes from the delivery postal code through T021PostalCodeList
        ' and is cached per code; with no row it is not assigned and not cached.
        If m_JigyoshoShishobakoKbn.Item(todoke_kokyaku_zip) Is Nothing Then
            Dim dtsPostalCode As DataTable = T021PostalCodeList.SelectDataFromPostalCode(todoke_kokyaku_zip)
            If dtsPostalCode.Rows.Count > 0 Then
                yubinUnchinParam.jigyoshoshishobako_kbn = Core.ReplaceNullValueAsString(dtsPostalCode.Rows(0).Item("BEsPrvMilBoxDiv"), String.Empty).Trim
                m_JigyoshoShishobakoKbn.Add(todoke_kokyaku_zip, yubinUnchinParam.jigyoshoshishobako_kbn)
            End If
        Else
            yubinUnchinParam.jigyoshoshishobako_kbn = Core.ReplaceNullValueAsString(m_JigyoshoShishobakoKbn.Item(todoke_kokyaku_zip), String.Empty).Trim
        End If

        yubinUnchinParam.songaiyosyo_amn = Core.ReplaceNullValueAsInteger(head.Item("songaiyosyo_amn"), 0)
        ' Weight rules: with field_yobi03 '1', type '1' sends 0 and other types the weight;
        ' otherwise types '1', '3' and '8' send 0 above 1000 and the weight at or below it, and
        ' every other type sends the weight. Example: type '3' with 1200 sends 0, with 800 sends
        ' 800.
        Dim shohin_jyuryo As Integer = Core.ReplaceNullValueAsInteger(head.Item("shohin_jyuryo_amn"), 0)
        '#2063 エラー　同梱チェック時計算が例外エラーになる　対応
        If Core.ReplaceNullValueAsString(head.Item("field_yobi03"), "0").Trim = "1" Then
            If Core.ReplaceNullValueAsString(head.Item("yubin_sbt"), String.Empty).Trim = "1" Then
                yubinUnchinParam.shohin_jyuryo_amn = 0
            Else
                yubinUnchinParam.shohin_jyuryo_amn = shohin_jyuryo
            End If
        ElseIf Core.ReplaceNullValueAsString(head.Item("yubin_sbt"), String.Empty).Trim = "1" Or Core.ReplaceNullValueAsString(head.Item("yubin_sbt"), String.Empty).Trim = "3" Or Core.ReplaceNullValueAsString(head.Item("yubin_sbt"), String.Empty).Trim = "8" Then
            If shohin_jyuryo > 1000 Then
                yubinUnchinParam.shohin_jyuryo_amn = 0
            Else
                yubinUnchinParam.shohin_jyuryo_amn = shohin_jyuryo
            End If
        Else
            yubinUnchinParam.shohin_jyuryo_amn = shohin_jyuryo
        End If
        yubinUnchinParam.daibiki_shinadai_kingaku = Core.ReplaceNullValueAsInteger(head.Item("daibiki_shinadai_kingaku"), 0)

        '#2028 【物生】運賃計算処理にてエラーが発生する　
        If Core.ReplaceNullValueAsString(head.Item("yubin_sbt"), String.Empty).Trim = "9" Then
            ' Only for yubin_sbt '9', size_kbn is matched against CODE_NO in m_Atsusa and the
            ' first match's CONSTANT01 becomes atsusa_sbt; no match gives ''.
            Dim strSize_Kbn As String = Core.ReplaceNullValueAsString(head.Item("size_kbn"), String.Empty).Trim
            Dim strAtsusa As String = ""
            Dim rowAtsusaAll() As DataRow = m_Atsusa.Select("CODE_NO = '" + strSize_Kbn + "'")
            If rowAtsusaAll.Length > 0 Then
                strAtsusa = DBHelper.GetString(rowAtsusaAll(0).Item("CONSTANT01")).Trim
            End If
            yubinUnchinParam.atsusa_sbt = strAtsusa
        Else
            yubinUnchinParam.atsusa_sbt = ""
        End If
        ' teikeigaikikakugai_flg copies field_yobi03 trimmed, '' when NULL, and is part of the
        ' cache key.
        yubinUnchinParam.teikeigaikikakugai_flg = Core.ReplaceNullValueAsString(head.Item("field_yobi03"), String.Empty).Trim

        '#1192
        If m_hUnchinParamYubin.Item(YubinUnchinParameterToString(yubinUnchinParam)) Is Nothing Then
            ' A cache miss calls UnchinCalculator.CalculateYubinUnchin and stores its result,
            ' failed results included.
            unchinResult = UnchinCalculator.CalculateYubinUnchin(yubinUnchinParam)
            m_hUnchinParamYubin.Add(YubinUnchinParameterToString(yubinUnchinParam), unchinResult)
        Else
            unchinResult = DirectCast(m_hUnchinParamYubin.Item(YubinUnchinParameterToString(yubinUnchinParam)), YubinUnchinResult)

        End If

        Return unchinResult
    End Function

    ''' <summary>
    ''' Turns a selection string into the body of an IN list. It splits only on the three-character
    ''' sequence ',' so "a','b" gives 'a','b' while "a,b" stays one item, 'a,b'. Each item passes
    ''' through ConvertSingleQuot before being quoted.
    ''' </summary>
    Private Shared Function ToSqlInList(ByVal value As String) As String
        Dim items As String() = value.Split(New String() {"','"}, StringSplitOptions.None)
        Return String.Join(",", items.Select(Function(item As String) "'" & SqlHelper.ConvertSingleQuot(item) & "'").ToArray())
    End Function

    ''' <summary>
    ''' Joins 18 fields into the cache key, each preceded by '|'; the session ids are part of it, so
    ''' results are only reused for the same member, PC, group and user.
    ''' </summary>
    Private Shared Function YubinUnchinParameterToString(ByVal param As YubinUnchinParameter) As String
        Dim strKey As String = String.Empty
        With param

            strKey &= "|" & .hassou_ymd
            strKey &= "|" & .com_member_id
            strKey &= "|" & .com_pc_id
            strKey &= "|" & .login_group_id
            strKey &= "|" & .login_user_id
            strKey &= "|" & .yubin_sbt
            strKey &= "|" & .yumail_spsiyo_kbn
            strKey &= "|" & .kakitome_security_sbt
            strKey &= "|" & .haitatsushitei_sbt
            strKey &= "|" & .daibiki_sbt
            strKey &= "|" & .haiten_area
            strKey &= "|" & .haitatsushitei_yobi_sbt
            strKey &= "|" & .jigyoshoshishobako_kbn
            strKey &= "|" & .songaiyosyo_amn.ToString
            strKey &= "|" & .shohin_jyuryo_amn.ToString
            strKey &= "|" & .daibiki_shinadai_kingaku.ToString
            strKey &= "|" & .atsusa_sbt
            strKey &= "|" & .teikeigaikikakugai_flg

        End With

        Return strKey
    End Function

    ''' <summary>
    ''' Builds the statement with UpdateTableSql, then binds each value as prm_&lt;column&gt; and
    ''' each condition as cnd_&lt;column&gt; through setQueryParameter. Returns True once the
    ''' statement has run; any exception propagates after the statement is closed.
    ''' </summary>
    Private Shared Function UpdateTable(ByVal accessor As DataAccess, ByVal tableName As String, ByVal values As Dictionary(Of String, Object), ByVal conditions As Dictionary(Of String, Object)) As Boolean
        Dim result As Boolean = False
        Dim sql As String = UpdateTableSql(tableName, values, conditions)

        ' Using disposes the statement after Finally has closed it.
        Using statement As PreparedQuery = accessor.CreatePreparedQuery(sql)
            Try
                ' Parameters are bound by name, so the order in which the dictionaries enumerate
                ' does not matter.
                For Each v As KeyValuePair(Of String, Object) In values.ToArray()
                    setQueryParameter(statement, String.Format("prm_{0}", v.Key), v.Value)
                Next v
                For Each cnd As KeyValuePair(Of String, Object) In conditions.ToArray()
                    setQueryParameter(statement, String.Format("cnd_{0}", cnd.Key), cnd.Value)
                Next cnd

                statement.ExecuteNoQuery()
                result = True
            Catch ex As Exception
                Throw ex
            Finally
                statement.Close()
            End Try
        End Using

        Return result
    End Function

    ''' <summary>
    ''' Example: values unchin_amn and kihonryokin_amn with condition kanri_no on T070DpcPlnTrxHer_3
    ''' give "update T070DpcPlnTrxHer_3 set unchin_amn = :prm_unchin_amn, kihonryokin_amn =
    ''' :prm_kihonryokin_amn where kanri_no = :cnd_kanri_no". The two prefixes keep a column used in
    ''' both SET and WHERE from clashing.
    ''' </summary>
    Private Shared Function UpdateTableSql(ByVal tableName As String, ByVal values As Dictionary(Of String, Object), ByVal conditions As Dictionary(Of String, Object)) As String
        Dim sets As IEnumerable(Of String) = values.Select(Function(value As KeyValuePair(Of String, Object)) As String
                                                               Return String.Format("{0} = :prm_{0}", value.Key)
                                                           End Function)

        Dim sql As New StringBuilder()
        sql.AppendFormat("update {0} set ", tableName)
        sql.Append(String.Join(", ", sets.ToArray()))
        ' With no conditions no WHERE is emitted and the update covers the whole table;
        ' UnchinUpdate always passes the seven key columns.
        If conditions.Count > 0 Then
            Dim conds As IEnumerable(Of String) = conditions.Select(Function(condition As KeyValuePair(Of String, Object)) As String
                                                                        Return String.Format("{0} = :cnd_{0}", condition.Key)
                                                                    End Function)
            sql.Append(" where ")
            sql.Append(String.Join(" and ", conds.ToArray()))
        End If

        Return sql.ToString()
    End Function
    ''' <summary>
    ''' Chooses the setter by runtime type: Integer, Long, Decimal, Double or Single (sent as
    ''' Double), String and DateTime. Anything else, including Nothing, DBNull, Boolean and Short,
    ''' throws ArgumentException naming the parameter and its value, shown as 'null' for Nothing.
    ''' </summary>
    Private Shared Sub setQueryParameter(ByRef statement As PreparedQuery, ByVal key As String, ByVal value As Object)
        If TypeOf value Is Integer Then
            statement.SetInt(key, CInt(value))
        ElseIf TypeOf value Is Long Then
            statement.SetLong(key, CLng(value))
        ElseIf TypeOf value Is Decimal Then
            statement.SetDecimal(key, CDec(value))
        ElseIf TypeOf value Is Double OrElse TypeOf value Is Single Then
            statement.SetDouble(key, CDbl(value))
        ElseIf TypeOf value Is String Then
            statement.SetString(key, CStr(value))
        ElseIf TypeOf value Is DateTime Then
            statement.SetDate(key, CDate(value))
        Else
            Throw New ArgumentException(String.Format("{0}の値に誤りがあります。 設定値 : {1}", key, IIf(value Is Nothing, "null", value)))
        End If
    End Sub
#End Region

End Class
