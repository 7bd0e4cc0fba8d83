''' <summary>
''' 一覧表印刷画面の基底（一覧を表示し、印刷ボタンで帳票として印刷して閉じる）
''' </summary>
Public Class ReportListForm
    Inherits Form

#Region "メンバ"
    ''' <summary>帳票名</summary>
    Private m_ReportName As String
    ''' <summary>印刷対象の一覧</summary>
    Private grdList As DataGridView
    ''' <summary>印刷ボタン</summary>
    Private WithEvents btnPrint As Button
#End Region

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argTitle">画面タイトル</param>
    ''' <param name="argReportName">帳票名</param>
    ''' <param name="argColumns">一覧の列（列名, 見出し, 最小幅。値が入る幅まで広げる）</param>
    ''' <param name="argData">印刷対象のデータ</param>
    Public Sub New(ByVal argTitle As String, ByVal argReportName As String, ByVal argColumns(,) As String, ByVal argData As DataTable)
        ' Kept for the print call, because the constructor arguments are not stored otherwise.
        m_ReportName = argReportName
        Text = argTitle
        Size = New Size(900, 500)
        StartPosition = FormStartPosition.CenterParent
        grdList = New DataGridView With {.Name = "grdList", .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                                         .AutoGenerateColumns = False, .RowHeadersVisible = False}
        ' Each row of argColumns holds a column name, a header and a minimum width as text.
        For i As Integer = 0 To argColumns.GetLength(0) - 1
            Dim name As String = argColumns(i, 0)
            ' The width is the widest value's measured text plus 8. DefaultIfEmpty(0) lets an
            ' empty table fall back to the minimum width.
            Dim width As Integer = argData.Rows.Cast(Of DataRow)().Select(
                Function(r) TextRenderer.MeasureText(Convert.ToString(r(name)), grdList.Font).Width + 8).DefaultIfEmpty(0).Max()
            ' For example, a minimum of "80" and a widest value measuring 120 give 128. CInt
            ' requires the minimum width to be numeric.
            grdList.Columns.Add(New DataGridViewTextBoxColumn With {
                .Name = name, .DataPropertyName = name, .HeaderText = argColumns(i, 1), .Width = Math.Max(CInt(argColumns(i, 2)), width)})
        Next
        ' AutoGenerateColumns is False, so only the listed columns are shown, even if argData has
        ' more.
        grdList.DataSource = argData
        btnPrint = New Button With {.Name = "btnPrint", .Text = "印刷", .Dock = DockStyle.Bottom, .Height = 32}
        Controls.Add(grdList)
        ' The button, added last, docks at the bottom first, and the grid fills the space that
        ' remains.
        Controls.Add(btnPrint)
    End Sub

#Region "イベント"
    ''' <summary>
    ''' 印刷ボタン：一覧を帳票として印刷して閉じる。
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        ' Prints before DialogResult is set, so the grid is still in place while printing.
        Utility.ReportPrinter.PrintGrid(m_ReportName, grdList)
        ' Setting DialogResult ends a ShowDialog call with OK.
        DialogResult = DialogResult.OK
    End Sub
#End Region

End Class
