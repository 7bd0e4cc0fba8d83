Imports Byd.Connection

Namespace Entity

    ''' <summary>
    ''' 送り状ヘッダー：センタ連携（Z02I01V01.CenterServiceAction）が使う取得と更新（ログイン中の会員・端末の送り状）
    ''' </summary>
    Partial Public Class T070DpcPlnTrxHer

        ''' <summary>送り状の表（ヘッダー①②③と内容品）</summary>
        Public Shared ReadOnly SHIPMENT_TABLES() As String = {"T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_2", "T070DpcPlnTrxHer_3", "T070DpcPlnTrxBDw"}

        ''' <summary>ログイン中の会員・端末の管理番号の行の条件</summary>
        Private Const OWN_KANRI_NO As String = " WHERE com_member_id = :com_member_id AND com_pc_id = :com_pc_id AND kanri_no = :kanri_no"

        ''' <summary>ログイン中の会員・端末の送り状（①②③結合）の条件</summary>
        Private Const OWN_HEADER As String = " WHERE T070DpcPlnTrxHer_1.com_member_id = :com_member_id AND T070DpcPlnTrxHer_1.com_pc_id = :com_pc_id"

#Region " 出荷先連携 "
        ''' <summary>
        ''' 出荷先へ送る送り状（出荷先があり連携送信日の無いもの）を取得します。連携受信日が有れば取消、無ければ（未削除）発行。
        ''' </summary>
        ''' <returns>kanri_no, saki_com_member_id, saki_com_pc_id, saki_login_user_id, saki_renkeijushin_ymd</returns>
        Public Shared Function GetRenkeiSendList() As DataTable
            ' DISTINCT collapses the several detail rows a shipment can have in the joined headers
            ' into one line per kanri_no and destination. The OR keeps a deleted shipment only
            ' when a receive date is already set, so a deleted shipment the destination never
            ' received is not listed.
            Return Query("SELECT DISTINCT T070DpcPlnTrxHer_1.kanri_no, saki_com_member_id, saki_com_pc_id, saki_login_user_id, saki_renkeijushin_ymd" &
                         " FROM " & HeaderJoin() & OWN_HEADER & " AND saki_com_member_id IS NOT NULL AND saki_renkeisoshin_ymd IS NULL" &
                         " AND (saki_renkeijushin_ymd IS NOT NULL OR del_kbn = '0')", SessionParams())
        End Function

        ''' <summary>
        ''' 送り状の全表の行を、表名を名前とする DataTable の DataSet で取得します。
        ''' </summary>
        Public Shared Function GetShipmentSet(ByVal argKanriNo As String) As DataSet
            ' Each table is named after its source table, and ReplaceReceivedShipment looks the
            ' tables up by those names, so a set built here has the shape it expects.
            Dim ds As New DataSet("shipment")
            For Each table As String In SHIPMENT_TABLES
                ' The rows are limited to the logged-in member and PC as well as the kanri_no.
                Dim dt As DataTable = Query("SELECT * FROM " & table & OWN_KANRI_NO, SessionParams("kanri_no", argKanriNo))
                dt.TableName = table
                ds.Tables.Add(dt)
            Next
            Return ds
        End Function

        ''' <summary>
        ''' センタから受けた送り状（GetShipmentSet の形）を、ログイン中の会員・端末・グループ・利用者の出荷先データとして入れ替えます。
        ''' </summary>
        ''' <remarks>出荷元のキーは moto_ の列へ移し、連携受信日を入れる。</remarks>
        Public Shared Sub ReplaceReceivedShipment(ByVal argShipment As DataSet, ByVal argKanriNo As String)
            ' Maps each of the sender's own key columns to the moto_ column that keeps it on the
            ' receiving side.
            Dim motoColumns As New Dictionary(Of String, String) From {
                {"com_member_id", "moto_commember_id"}, {"com_pc_id", "moto_pc_id"},
                {"login_group_id", "moto_login_group_id"}, {"login_user_id", "moto_login_user_id"}}
            Using da As DataAccess = DataAccess.GetInstance
                For Each table As String In SHIPMENT_TABLES
                    ' Existing rows for the kanri_no are deleted first, table by table, so
                    ' receiving the same shipment again replaces it instead of adding duplicates.
                    Execute(da, "DELETE FROM " & table & OWN_KANRI_NO, SessionParams("kanri_no", argKanriNo))
                    For Each row As DataRow In argShipment.Tables(table).Rows
                        ' Null columns and the four key columns are left out; InsertOwnRow always
                        ' writes the key columns itself, so keeping them here would name those
                        ' columns twice in the INSERT.
                        Dim values As Dictionary(Of String, Object) = row.Table.Columns.Cast(Of DataColumn).
                            Where(Function(c) Not row.IsNull(c) AndAlso Not motoColumns.ContainsKey(c.ColumnName)).
                            ToDictionary(Function(c) c.ColumnName, Function(c) row(c))
                        ' Only header ② gets the sender's keys, read from the received row and
                        ' stored under the moto_ column names.
                        If table = "T070DpcPlnTrxHer_2" Then
                            For Each key As KeyValuePair(Of String, String) In motoColumns
                                values(key.Value) = row(key.Key)
                            Next
                        ElseIf table = "T070DpcPlnTrxHer_3" Then
                            ' Header ③ is stamped with the local time of receipt.
                            values("saki_renkeijushin_ymd") = DateTime.Now
                        End If
                        InsertOwnRow(da, table, values)
                    Next
                Next
            End Using
        End Sub

        ''' <summary>
        ''' 1行を、ログイン中の会員・端末・グループ・利用者のキーで登録します（表に無い列の値は使わない）。
        ''' </summary>
        ''' <param name="argValues">列名 → 値</param>
        Friend Shared Sub InsertOwnRow(ByVal argDataAccess As DataAccess, ByVal argTable As String, ByVal argValues As Dictionary(Of String, Object))
            ' WHERE 1=0 returns no rows but still gives the table's columns, which are intersected
            ' with the dictionary keys; values for columns the table lacks, such as moto_ columns
            ' offered to header ①, are dropped without error.
            Dim columns As List(Of String) = QueryWith(argDataAccess, "SELECT * FROM " & argTable & " WHERE 1=0").Columns.
                Cast(Of DataColumn).Select(Function(c) c.ColumnName).Where(Function(c) argValues.ContainsKey(c)).ToList
            Dim params As New List(Of Object)
            For Each col As String In columns
                params.AddRange({col, argValues(col)})
            Next
            ' Each column name doubles as its placeholder name: for columns kanri_no and del_kbn
            ' the statement ends "..., kanri_no, del_kbn) VALUES (..., :kanri_no, :del_kbn)",
            ' after the four key placeholders.
            Execute(argDataAccess, "INSERT INTO " & argTable & " (com_member_id, com_pc_id, login_group_id, login_user_id, " & String.Join(", ", columns) &
                    ") VALUES (:com_member_id, :com_pc_id, :login_group_id, :login_user_id, :" & String.Join(", :", columns) & ")",
                    SessionParams(params.ToArray))
        End Sub

        ''' <summary>
        ''' 送り状の ③ を更新します（argSet は SET 句、値は「名前, 値」の組）。
        ''' </summary>
        Public Shared Sub UpdateHer3(ByVal argKanriNo As String, ByVal argSet As String, ByVal ParamArray argParams() As Object)
            Using da As DataAccess = DataAccess.GetInstance
                ' kanri_no is appended after the caller's pairs, so every placeholder in argSet
                ' needs a matching name and value pair in argParams.
                Execute(da, "UPDATE T070DpcPlnTrxHer_3 SET " & argSet & OWN_KANRI_NO, SessionParams(argParams.Concat(New Object() {"kanri_no", argKanriNo}).ToArray))
            End Using
        End Sub

        ''' <summary>
        ''' 出荷先の発行結果（送り状印刷日時・追跡番号）と連携受信日を入れます。
        ''' </summary>
        Public Shared Sub SetRenkeiResult(ByVal argKanriNo As String, ByVal argOkuriPrintYmd As Object, ByVal argTsuisekiNo As Object)
            ' okuriprint_ymd is cast to timestamp(3) in SQL, and the receive date here comes from
            ' the database clock, not the local clock used in ReplaceReceivedShipment.
            UpdateHer3(argKanriNo, "okuriprint_ymd = CAST(:okuriprint_ymd AS timestamp(3)), saki_renkeijushin_ymd = CURRENT_TIMESTAMP",
                         "okuriprint_ymd", argOkuriPrintYmd)
            ' The tracking number goes to header ① through a separate DataAccess instance, after
            ' header ③ has been updated.
            Using da As DataAccess = DataAccess.GetInstance
                Execute(da, "UPDATE T070DpcPlnTrxHer_1 SET tsuiseki_no = :tsuiseki_no" & OWN_KANRI_NO, SessionParams("tsuiseki_no", argTsuisekiNo, "kanri_no", argKanriNo))
            End Using
        End Sub
#End Region

#Region " 仮引受・配達状況照会 "
        ''' <summary>
        ''' 仮引受を送る送り状（未削除・送り状印刷済み・追跡番号有りで、仮引受作成日の無いもの）を取得します。
        ''' </summary>
        ''' <returns>kanri_no, tsuiseki_no</returns>
        Public Shared Function GetKariHikiukeList(ByVal argDataAccess As DataAccess) As DataTable
            ' Rows come out sorted by kanri_no, with DISTINCT leaving one line per shipment and
            ' tracking number.
            Return QueryWith(argDataAccess, "SELECT DISTINCT T070DpcPlnTrxHer_1.kanri_no, tsuiseki_no FROM " & HeaderJoin() & OWN_HEADER &
                             " AND del_kbn = '0' AND okuriprint_ymd IS NOT NULL AND tsuiseki_no IS NOT NULL AND khikiukemake_ymd IS NULL" &
                             " ORDER BY T070DpcPlnTrxHer_1.kanri_no", SessionParams())
        End Function

        ''' <summary>
        ''' 配達状況を照会する送り状（未削除・追跡番号有りで、配達完了日の無いもの）を取得します。
        ''' </summary>
        ''' <returns>kanri_no, tsuiseki_no</returns>
        Public Shared Function GetToiawaseList() As DataTable
            ' UpdateTracking fills haikan_sagyo_ymd for status codes starting with 52 or 53 other
            ' than 5236, after which the shipment drops out of this list.
            Return Query("SELECT DISTINCT T070DpcPlnTrxHer_1.kanri_no, tsuiseki_no FROM " & HeaderJoin() & OWN_HEADER &
                         " AND del_kbn = '0' AND tsuiseki_no IS NOT NULL AND haikan_sagyo_ymd IS NULL", SessionParams())
        End Function
#End Region

    End Class

End Namespace
