Namespace Entity

    ''' <summary>
    ''' 列表示状態ワーク（T070WrkColumnState）
    ''' </summary>
    ''' <remarks>画面キー・グリッド名ごとに列の並び（col_order）と表示（visible_flg "1"/"0"）を持つ。</remarks>
    Public Class T070WrkColumnState

#Region "メソッド"
        ''' <summary>
        ''' 保存された列状態を並び順で取得する。
        ''' </summary>
        ''' <param name="argFormName">画面キー</param>
        ''' <param name="argGridName">グリッド名</param>
        ''' <returns>col_name, col_order, visible_flg</returns>
        Public Shared Function GetColumnState(ByVal argFormName As String, ByVal argGridName As String) As DataTable
            ' Rows come back in col_order order, so the caller can apply them in sequence. Returns
            ' an empty table if nothing was saved for this screen and grid.
            Return Query("SELECT col_name, col_order, visible_flg FROM T070WrkColumnState" &
                         " WHERE form_name = :form_name AND grid_name = :grid_name ORDER BY col_order",
                         "form_name", argFormName, "grid_name", argGridName)
        End Function

        ''' <summary>
        ''' 列状態を置き換えて保存する。
        ''' </summary>
        ''' <param name="argFormName">画面キー</param>
        ''' <param name="argGridName">グリッド名</param>
        ''' <param name="argState">col_name, col_order, visible_flg の表</param>
        Public Shared Sub SaveColumnState(ByVal argFormName As String, ByVal argGridName As String, ByVal argState As DataTable)
            ' The delete and every insert receive the same da from InTransaction, so all of them
            ' run against one data access object.
            InTransaction(
                Sub(da)
                    ' Rows are deleted first, so columns missing from argState do not survive. An
                    ' empty argState therefore leaves no saved state for this screen and grid.
                    Execute(da, "DELETE FROM T070WrkColumnState WHERE form_name = :form_name AND grid_name = :grid_name",
                            "form_name", argFormName, "grid_name", argGridName)
                    ' Each row of argState must have col_name, col_order and visible_flg columns.
                    For Each row As DataRow In argState.Rows
                        ' CInt converts col_order, so a DBNull or non-numeric value throws and
                        ' stops the remaining inserts.
                        Execute(da, "INSERT INTO T070WrkColumnState (form_name, grid_name, col_name, col_order, visible_flg)" &
                                " VALUES (:form_name, :grid_name, :col_name, :col_order, :visible_flg)",
                                "form_name", argFormName, "grid_name", argGridName, "col_name", row("col_name").ToString(),
                                "col_order", CInt(row("col_order")), "visible_flg", row("visible_flg").ToString())
                    Next
                End Sub)
        End Sub
#End Region

    End Class

End Namespace
