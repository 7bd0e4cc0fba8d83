Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' 送り状ヘッダー：他モジュールの画面（帳票印刷・集約印刷・送り状入力・ファイル取込/出力）が使う取得と登録
    ''' </summary>
    Partial Public Class T070DpcPlnTrxHer

        ''' <summary>取得する列（ヘッダー①の全列と②の郵便種別・個口集約番号）</summary>
        Private Const SHIPMENT_COLUMNS As String = "T070DpcPlnTrxHer_1.*, T070DpcPlnTrxHer_2.yubin_sbt, T070DpcPlnTrxHer_2.yuso_kosu_syuyaku_no"

#Region " 他画面の取得 "
        ''' <summary>
        ''' 管理番号の送り状を、渡された順に取得します。
        ''' </summary>
        ''' <param name="argKanriNoList">管理番号</param>
        Public Shared Function GetShipmentData(ByVal argKanriNoList As IEnumerable(Of String)) As DataTable
            ' The empty DataTable takes its columns from the first merged result; with an empty
            ' list it comes back with no columns and no rows.
            Dim dt As New DataTable
            Using da As DataAccess = DataAccess.GetInstance
                For Each kanriNo As String In argKanriNoList
                    ' Rows are added per kanri_no in the caller's order, each ordered by meisai_no
                    ' and meisai_eda_no; the filter is the trimmed kanri_no alone, not the
                    ' logged-in member.
                    dt.Merge(QueryWith(da, "SELECT " & SHIPMENT_COLUMNS & " FROM " & HeaderJoin() & " WHERE T070DpcPlnTrxHer_1.kanri_no = :kanri_no" &
                                       " ORDER BY T070DpcPlnTrxHer_1.meisai_no, T070DpcPlnTrxHer_1.meisai_eda_no", "kanri_no", kanriNo.Trim))
                Next
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' 作業用テーブルのこの端末・処理IDの管理番号の送り状を、並び順に取得します。
        ''' </summary>
        ''' <param name="argProcessId">処理ID</param>
        Public Shared Function GetFwdShipmentData(ByVal argProcessId As String) As DataTable
            ' value01 holds the kanri_no, and sort_seq sets the order handed on to
            ' GetShipmentData.
            Dim fwd As DataTable = Query("SELECT value01 FROM T070WrkTblFwdDat WHERE machine_id = :machine_id AND process_id = :process_id ORDER BY sort_seq",
                                         "machine_id", SystemContext.MachineId, "process_id", argProcessId)
            Return GetShipmentData(fwd.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("value01"))))
        End Function
#End Region

#Region " 発送予定の登録 "
        ''' <summary>
        ''' ログイン中の会員・端末・グループ・利用者の発送予定データを1行ずつ登録します（新しい管理番号、明細 0001、削除区分 '0'、登録日時）。
        ''' </summary>
        ''' <param name="argRows">1件ごとの「列名 → 値」（値はその列を持つヘッダー表に入れる）</param>
        ''' <returns>登録した管理番号</returns>
        Public Shared Function InsertPlanData(ByVal argRows As List(Of Dictionary(Of String, Object))) As List(Of String)
            ' One timestamp serves the whole batch and each row adds a four-digit running number,
            ' so the third row gets the stamp followed by "0003"; from the 10000th row the suffix
            ' grows to five digits.
            Dim stamp As String = DateTime.Now.ToString("yyyyMMddHHmmssfff")
            Dim kanriNoList As New List(Of String)
            InTransaction(
                Sub(da)
                    For Each row As Dictionary(Of String, Object) In argRows
                        ' A copy is filled in, so the caller's dictionaries are left unchanged.
                        Dim values As New Dictionary(Of String, Object)(row)
                        ' Count is read before the Add at the end of the loop, so numbering starts
                        ' at 0001.
                        values("kanri_no") = stamp & (kanriNoList.Count + 1).ToString("0000")
                        values("meisai_no") = "0001"
                        values("meisai_eda_no") = "0001"
                        values("del_kbn") = "0"
                        values("toroku_ymd") = DateTime.Now
                        ' The same dictionary goes to all three tables; InsertOwnRow keeps only
                        ' the columns each table has, so a value lands in every header table that
                        ' has that column.
                        For Each table As String In {"T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_2", "T070DpcPlnTrxHer_3"}
                            InsertOwnRow(da, table, values)
                        Next
                        kanriNoList.Add(CStr(values("kanri_no")))
                    Next
                End Sub)
            Return kanriNoList
        End Function
#End Region

    End Class

End Namespace
