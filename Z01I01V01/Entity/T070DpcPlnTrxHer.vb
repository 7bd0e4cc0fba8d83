Imports System.Globalization
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' 送り状ヘッダー（T070DpcPlnTrxHer_1/_2/_3）
    ''' </summary>
    ''' <remarks>
    ''' ①②③は7つのキー（会員・端末・グループ・利用者・管理番号・明細番号・明細枝番号）で1対1に結び付く。
    ''' 一覧の各部は primary_key（キーをトリムして | 区切り）でマージする。
    ''' </remarks>
    Public Class T070DpcPlnTrxHer

        ''' <summary>ヘッダー①～③のキー列</summary>
        Friend Shared ReadOnly KEYS() As String =
            {"com_member_id", "com_pc_id", "login_group_id", "login_user_id", "kanri_no", "meisai_no", "meisai_eda_no"}

        ''' <summary>複写で値を置き換える列（採番・指定値、作成日時、印刷・追跡・状態・連携の消去）</summary>
        Private Shared ReadOnly m_CopyValues As New Dictionary(Of String, String) From {
            {"kanri_no", ":new_kanri_no"}, {"haisoyoteidd_ymd", ":haisoyoteidd_ymd"},
            {"haisoyoteitime_kbn", ":haisoyoteitime_kbn"}, {"del_kbn", "'0'"},
            {"toroku_ymd", "CURRENT_TIMESTAMP"}, {"koshin_ymd", "CURRENT_TIMESTAMP"},
            {"tsuiseki_no", "NULL"}, {"daihyo_tsuiseki_no", "NULL"}, {"tsuiseki_no_ymd", "NULL"},
            {"okuriprint_ymd", "NULL"}, {"okuripreprint_ymd", "NULL"}, {"hikaeprint_ymd", "NULL"},
            {"hai_statussyuyaku_cd", "NULL"}, {"hai_statusmeisai_cd", "NULL"}, {"haikan_sagyo_ymd", "NULL"},
            {"saki_renkeisoshin_ymd", "NULL"}, {"saki_renkeijushin_ymd", "NULL"},
            {"syuyaku_kanri_no", "NULL"}, {"yuso_kosu_syuyaku_no", "NULL"}, {"yuso_kosu", "NULL"}, {"yuso_kosu_eda_no", "NULL"}}

#Region " 一覧の取得 "
        ''' <summary>
        ''' メインデータ部（ヘッダー①の列）を取得します。
        ''' </summary>
        ''' <param name="argDataAccess">データアクセス</param>
        ''' <param name="argWhere">" AND ..." で始まる条件（ORDER BY を含んでよい）</param>
        ''' <param name="argOrder">並び順（空なら付けない）</param>
        Public Shared Function GetT070DpcPlnTrxHerData1(ByVal argDataAccess As DataAccess, ByVal argWhere As String, ByVal argOrder As String) As DataTable
            ' The three getters differ only in which table's columns are returned; all run over
            ' the joined ①②③, so argWhere may refer to columns of any of them, and their results
            ' share the primary_key column for merging.
            Return GetData(argDataAccess, "T070DpcPlnTrxHer_1", argWhere, argOrder)
        End Function

        ''' <summary>
        ''' 明細部（ヘッダー②の列）を取得します。
        ''' </summary>
        Public Shared Function GetT070DpcPlnTrxHerData2(ByVal argDataAccess As DataAccess, ByVal argWhere As String, ByVal argOrder As String) As DataTable
            Return GetData(argDataAccess, "T070DpcPlnTrxHer_2", argWhere, argOrder)
        End Function

        ''' <summary>
        ''' サブデータ部（ヘッダー③の列）を取得します。
        ''' </summary>
        Public Shared Function GetT070DpcPlnTrxHerData3(ByVal argDataAccess As DataAccess, ByVal argWhere As String, ByVal argOrder As String) As DataTable
            Return GetData(argDataAccess, "T070DpcPlnTrxHer_3", argWhere, argOrder)
        End Function

        ''' <summary>
        ''' primary_key と1つのヘッダー表の全列を、①②③を結合した条件で取得します。
        ''' </summary>
        Private Shared Function GetData(ByVal argDataAccess As DataAccess, ByVal argTable As String, ByVal argWhere As String, ByVal argOrder As String) As DataTable
            ' WHERE 1=1 lets argWhere be empty or start with " AND" and be appended as it is.
            Dim sql As String = "SELECT " & PrimaryKeyColumn() & ", " & argTable & ".* FROM " & HeaderJoin() & " WHERE 1=1 " & argWhere
            ' An empty or Nothing argOrder adds no ORDER BY, which leaves argWhere free to carry
            ' its own.
            If Not String.IsNullOrEmpty(argOrder) Then sql &= " ORDER BY " & argOrder
            Return QueryWith(argDataAccess, sql)
        End Function

        ''' <summary>
        ''' primary_key 列の式
        ''' </summary>
        Friend Shared Function PrimaryKeyColumn() As String
            ' Every key is right-trimmed and joined with "|", so keys "M1 ", "P1", "G1", "U1",
            ' "K1", "0001", "0001" give "M1|P1|G1|U1|K1|0001|0001"; the values are always taken
            ' from header ①.
            Return "concat_ws('|', " & String.Join(", ", KEYS.Select(Function(k) "rtrim(T070DpcPlnTrxHer_1." & k & ")")) & ") AS primary_key"
        End Function

        ''' <summary>
        ''' ヘッダー①②③の結合（別名なし）
        ''' </summary>
        Friend Shared Function HeaderJoin() As String
            ' Both joins are INNER JOINs on all seven keys, so a header ① row appears only when
            ' matching ② and ③ rows exist.
            Return "(T070DpcPlnTrxHer_1 INNER JOIN T070DpcPlnTrxHer_2 ON (" & JoinKeys("T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_2", KEYS) & "))" &
                   " INNER JOIN T070DpcPlnTrxHer_3 ON (" & JoinKeys("T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_3", KEYS) & ")"
        End Function

        ''' <summary>
        ''' 2つの表のキー列が等しい条件
        ''' </summary>
        Friend Shared Function JoinKeys(ByVal argLeft As String, ByVal argRight As String, ByVal argKeys() As String) As String
            ' For keys {"a", "b"}, JoinKeys("X", "Y", keys) gives "X.a = Y.a AND X.b = Y.b".
            Return String.Join(" AND ", argKeys.Select(Function(k) argLeft & "." & k & " = " & argRight & "." & k))
        End Function
#End Region

#Region " 運賃計算 "
        ''' <summary>
        ''' 一覧の行から運賃計算用の送り状データ構造を作ります。
        ''' </summary>
        ''' <param name="argHead">一覧の行</param>
        Protected Shared Function CreateTransactionStructure(ByVal argHead As DataRow) As T070DpcPlnTrxData
            ' A column missing from the row's table yields an empty string instead of an
            ' exception, and values that are present are trimmed.
            Dim value As Func(Of String, String) =
                Function(name) If(argHead.Table.Columns.Contains(name), DBHelper.GetString(argHead(name)).Trim, String.Empty)
            Dim head As New T070DpcPlnTrxHeadData With {
                .field_yobi05 = value("field_yobi05"), .over_25kg_kbn = value("over_25kg_kbn"), .input_kbn = value("input_kbn"),
                .syuka_renkei_kbn = value("syuka_renkei_kbn"), .daibiki_sbt = value("daibiki_sbt"), .print_no = value("print_no"),
                .todoke_kokyaku_tel = value("todoke_kokyaku_tel"), .todoke_kokyaku_adr1 = value("todoke_kokyaku_adr1"),
                .todoke_kokyaku_adr2 = value("todoke_kokyaku_adr2"), .todoke_kokyaku_adr3 = value("todoke_kokyaku_adr3")}
            Return New T070DpcPlnTrxData With {.Head = head}
        End Function
#End Region

#Region " 更新 "
        ''' <summary>
        ''' 追跡照会の結果（LastStatusCode、LastHandlingDate）で配達状況を更新します。
        ''' </summary>
        ''' <param name="argDataAccess">データアクセス</param>
        ''' <param name="argData">追跡照会の結果（先頭行を使う）</param>
        ''' <param name="argKanriNo">管理番号</param>
        ''' <returns>True：更新した</returns>
        ''' <remarks>状態コードの先頭2桁を集約コード、残りを明細コードにする。52・53（5236 を除く）は配完作業日も更新する。</remarks>
        Public Shared Function UpdateTracking(ByVal argDataAccess As DataAccess, ByVal argData As DataTable, ByVal argKanriNo As String) As Boolean
            ' Nothing or an empty table returns False without touching the database; only the
            ' first row is ever read.
            If argData Is Nothing OrElse argData.Rows.Count = 0 Then Return False
            Dim status As String = DBHelper.GetString(argData.Rows(0)("LastStatusCode")).Trim
            ' A code shorter than two characters cannot be split into the two codes, so nothing is
            ' updated.
            If status.Length < 2 Then Return False
            Dim sql As String = "UPDATE T070DpcPlnTrxHer_3 SET hai_statussyuyaku_cd = :syuyaku_cd, hai_statusmeisai_cd = :meisai_cd," &
                                " koshin_ymd = CURRENT_TIMESTAMP"
            ' "5301" gives syuyaku_cd "53" and meisai_cd "01", while a two-character code such as
            ' "52" gives an empty meisai_cd; member and PC come straight from SystemContext to
            ' fill the OWN_KANRI_NO filter added below.
            Dim params As New List(Of Object) From {"syuyaku_cd", status.Substring(0, 2), "meisai_cd", status.Substring(2),
                "com_member_id", SystemContext.ComMemberID, "com_pc_id", SystemContext.ComPcID, "kanri_no", argKanriNo}
            ' "5236" starts with 52 but is excluded, so it updates only the codes, whereas "5301"
            ' also sets haikan_sagyo_ymd.
            If (status.StartsWith("52") OrElse status.StartsWith("53")) AndAlso status <> "5236" Then
                sql &= ", haikan_sagyo_ymd = :haikan_sagyo_ymd"
                ' LastHandlingDate must be exactly yyyyMMdd after trimming; otherwise ParseExact
                ' throws a FormatException before any SQL is sent.
                params.AddRange({"haikan_sagyo_ymd", Date.ParseExact(DBHelper.GetString(argData.Rows(0)("LastHandlingDate")).Trim,
                                                                     "yyyyMMdd", CultureInfo.InvariantCulture)})
            End If
            ' The WHERE clause goes last, after the optional SET item.
            sql &= OWN_KANRI_NO
            ' True only when at least one header ③ row was changed.
            Return Execute(argDataAccess, sql, params.ToArray) > 0
        End Function

        ''' <summary>
        ''' 代引まとめ精算ファイルのデータ行で、社内シーケンス（管理番号）の送り状のまとめ精算情報を更新します。
        ''' </summary>
        ''' <param name="argDataAccess">データアクセス（トランザクション中）</param>
        ''' <param name="argKanriNo">社内シーケンス（管理番号）</param>
        ''' <param name="argSokinDate">送金日（まとめ入金日）</param>
        ''' <param name="argKakikomiDate">書込日</param>
        ''' <param name="argBukkySousaKbn">物件操作区分（まとめ決済種別）</param>
        ''' <param name="argShinadai">品代金額</param>
        ''' <param name="argShohizei">品代消費税額</param>
        ''' <param name="argSokin">送金金額</param>
        Public Shared Function UpdateMatomeSeisan(ByVal argDataAccess As DataAccess, ByVal argKanriNo As String, ByVal argSokinDate As String,
                                                  ByVal argKakikomiDate As String, ByVal argBukkySousaKbn As String,
                                                  ByVal argShinadai As Integer, ByVal argShohizei As Integer, ByVal argSokin As Integer) As Boolean
            ' Both dates go through ToYmd, so input in "yyyy/MM/dd" form is stored as "yyyyMMdd".
            Return UpdateMatome(argDataAccess, argKanriNo,
                                "matome_nyukin_ymd = :nyukin_ymd, matome_kakikomi_ymd = :kakikomi_ymd, matome_kessai_sbt = :kessai_sbt," &
                                " matome_shinadai_kingaku = :shinadai, matome_shinashohizei_kingaku = :shohizei, matome_sokin_kingaku = :sokin",
                                "nyukin_ymd", ToYmd(argSokinDate), "kakikomi_ymd", ToYmd(argKakikomiDate), "kessai_sbt", argBukkySousaKbn,
                                "shinadai", argShinadai, "shohizei", argShohizei, "sokin", argSokin)
        End Function

        ''' <summary>
        ''' 決済日データ（43項目）の行で、社内シーケンス（管理番号）の送り状のまとめ決済情報を更新します。
        ''' </summary>
        ''' <param name="argDataAccess">データアクセス（トランザクション中）</param>
        ''' <param name="argKanriNo">社内シーケンス（管理番号）</param>
        ''' <param name="argKeiriDate">決済日（経理日）</param>
        ''' <param name="argKakikomiDate">書込日</param>
        ''' <param name="argKessaiSbt">まとめ決済種別</param>
        ''' <param name="argShinadai">品代金額</param>
        ''' <param name="argSokin">送金金額</param>
        Public Shared Function UpdateMatomeKessai(ByVal argDataAccess As DataAccess, ByVal argKanriNo As String, ByVal argKeiriDate As String, ByVal argKakikomiDate As String,
                                                  ByVal argKessaiSbt As String, ByVal argShinadai As Integer, ByVal argSokin As Integer) As Boolean
            ' Unlike UpdateMatomeSeisan, this fills matome_keiri_ymd instead of matome_nyukin_ymd
            ' and leaves the tax amount untouched.
            Return UpdateMatome(argDataAccess, argKanriNo,
                                "matome_keiri_ymd = :keiri_ymd, matome_kakikomi_ymd = :kakikomi_ymd, matome_kessai_sbt = :kessai_sbt," &
                                " matome_shinadai_kingaku = :shinadai, matome_sokin_kingaku = :sokin",
                                "keiri_ymd", ToYmd(argKeiriDate), "kakikomi_ymd", ToYmd(argKakikomiDate), "kessai_sbt", argKessaiSbt, "shinadai", argShinadai, "sokin", argSokin)
        End Function

        ''' <summary>
        ''' ログイン中の会員・グループで管理番号が一致する送り状のヘッダー③を更新します。
        ''' </summary>
        ''' <remarks>取込画面は管理番号の全範囲をロックし、「該当社内シーケンスのレコード更新により取り込み」を行う。</remarks>
        Private Shared Function UpdateMatome(ByVal argDataAccess As DataAccess, ByVal argKanriNo As String, ByVal argSet As String,
                                             ByVal ParamArray argParams() As Object) As Boolean
            ' The filter is member, group and kanri_no, not PC or user; a Nothing kanri_no becomes
            ' an empty string after trimming, and koshin_ymd is always refreshed.
            Execute(argDataAccess, "UPDATE T070DpcPlnTrxHer_3 SET " & argSet & ", koshin_ymd = CURRENT_TIMESTAMP" &
                    " WHERE com_member_id = :com_member_id AND login_group_id = :login_group_id AND kanri_no = :kanri_no",
                    SessionParams(argParams.Concat({"kanri_no", If(argKanriNo, String.Empty).Trim}).ToArray))
            Return True
        End Function

        Private Shared Function ToYmd(ByVal argDate As String) As String
            ' Nothing becomes an empty string; surrounding blanks and every slash are removed.
            Return If(argDate, String.Empty).Trim.Replace("/", String.Empty)
        End Function
#End Region

#Region " 複写 "
        ''' <summary>
        ''' 送り状を新しい管理番号の発送予定データとして複写します（①②③と内容品、部数分）。
        ''' </summary>
        ''' <param name="argKanriNoList">複写元の管理番号</param>
        ''' <param name="argHaisoYoteiYmd">発送予定日（yyyyMMdd）</param>
        ''' <param name="argHaisoYoteiTimeKbn">発送予定時間区分（01 午前、02 午後）</param>
        ''' <param name="argCopyCount">部数</param>
        ''' <param name="argStartMode">起動モード</param>
        ''' <remarks>削除区分は '0'、追跡番号・印刷日・配達状況・連携日・集約は消す。</remarks>
        Public Sub CopyData(ByVal argKanriNoList As List(Of String), ByVal argHaisoYoteiYmd As String, ByVal argHaisoYoteiTimeKbn As String,
                            ByVal argCopyCount As Integer, ByVal argStartMode As Integer)
            ' One timestamp and one running counter cover the whole call: with two sources and a
            ' count of 3, the first source gets suffixes 0001 to 0003 and the second 0004 to 0006.
            Dim stamp As String = DateTime.Now.ToString("yyyyMMddHHmmssfff")
            Dim seq As Integer = 0
            InTransaction(
                Sub(da)
                    For Each kanriNo As String In argKanriNoList
                        ' A count of zero or less makes no copies for that source.
                        For i As Integer = 1 To argCopyCount
                            seq += 1
                            ' Within one copy the same new kanri_no is used for all four tables,
                            ' so its headers and items stay linked by key.
                            For Each table As String In SHIPMENT_TABLES
                                CopyRows(da, table, kanriNo.Trim, stamp & seq.ToString("0000"), argHaisoYoteiYmd, argHaisoYoteiTimeKbn)
                            Next
                        Next
                    Next
                End Sub)
        End Sub

        ''' <summary>
        ''' 1つの表の管理番号の行を、置き換える列だけ変えて INSERT ... SELECT で複写します。
        ''' </summary>
        Private Shared Sub CopyRows(ByVal argDataAccess As DataAccess, ByVal argTable As String, ByVal argKanriNo As String,
                                    ByVal argNewKanriNo As String, ByVal argYmd As String, ByVal argTimeKbn As String)
            ' WHERE 1=0 yields only the table's column list, in table order.
            Dim columns As List(Of String) = QueryWith(argDataAccess, "SELECT * FROM " & argTable & " WHERE 1=0").Columns.
                Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToList
            ' Columns listed in m_CopyValues get their replacement expression and the rest select
            ' themselves; com_pc_id, login_user_id, meisai_no and meisai_eda_no are not listed, so
            ' they are copied unchanged.
            Dim values As IEnumerable(Of String) = columns.Select(Function(c) If(m_CopyValues.ContainsKey(c), m_CopyValues(c), c))
            Dim params As New List(Of Object) From {"com_member_id", SystemContext.ComMemberID, "login_group_id", SystemContext.LoginGroupID,
                                                    "kanri_no", argKanriNo, "new_kanri_no", argNewKanriNo}
            ' These two placeholders are bound only for tables that have the columns, the only
            ' case in which m_CopyValues puts them into the SELECT.
            If columns.Contains("haisoyoteidd_ymd") Then params.AddRange({"haisoyoteidd_ymd", argYmd})
            If columns.Contains("haisoyoteitime_kbn") Then params.AddRange({"haisoyoteitime_kbn", argTimeKbn})
            ' Source rows are matched by member, group and kanri_no, so the rows of every PC and
            ' user in the group that carry that kanri_no are copied.
            Execute(argDataAccess, "INSERT INTO " & argTable & " (" & String.Join(", ", columns) & ") SELECT " & String.Join(", ", values) &
                    " FROM " & argTable & " WHERE com_member_id = :com_member_id AND login_group_id = :login_group_id AND kanri_no = :kanri_no",
                    params.ToArray)
        End Sub
#End Region

    End Class

End Namespace
