Imports System.Drawing.Printing
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Utility

    ''' <summary>
    ''' 帳票の印刷（プリンターは設定 PrintFolder へページを書き出す代替装置）
    ''' </summary>
    Public Class ReportPrinter

        ''' <summary>
        ''' 文書をプリンターに送る。
        ''' </summary>
        ''' <param name="argDocument">印刷する文書</param>
        ''' <returns>印刷したページ数</returns>
        Public Shared Function Print(ByVal argDocument As PrintDocument) As Integer
            ' Pages go to the folder named by SysInfo.PrintFolder, and the returned count comes
            ' from the file printer.
            Return PrinterStandIn.FilePrinter.Print(argDocument, SystemContext.SysInfo.PrintFolder)
        End Function

        ''' <summary>
        ''' 一覧の表示列と行を、帳票名・見出し付きの表にして印刷する（列幅は値の幅、ページに入らなければ字を小さくし、入りきらない行は次のページへ）。
        ''' </summary>
        ''' <param name="argTitle">帳票名（文書名）</param>
        ''' <param name="argGrid">印刷する一覧</param>
        ''' <returns>印刷したページ数</returns>
        Public Shared Function PrintGrid(ByVal argTitle As String, ByVal argGrid As DataGridView) As Integer
            ' Only visible columns are printed, in on-screen order (DisplayIndex), not in
            ' collection order.
            Dim cols As List(Of DataGridViewColumn) = argGrid.Columns.Cast(Of DataGridViewColumn)().
                Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            ' lines(0) is the header row, which every page repeats; data rows start at index 1,
            ' hence nextRow = 1.
            Dim lines As New List(Of List(Of String)) From {cols.Select(Function(c) c.HeaderText).ToList()}
            For Each row As DataGridViewRow In argGrid.Rows
                ' FormattedValue prints each cell as the grid displays it, not as its raw value.
                lines.Add(cols.Select(Function(c) CStr(row.Cells(c.Index).FormattedValue)).ToList())
            Next
            ' Captured by the PrintPage handler and kept across pages, so each page resumes at the
            ' first row not yet drawn.
            Dim nextRow As Integer = 1
            ' 字と列幅はどのページも同じなので、最初のページで一度だけ決める
            Dim font As Font = Nothing
            ' Filled through FitFont's ByRef parameter on the first page and reused for all later
            ' pages.
            Dim widths As List(Of Single) = Nothing
            Using doc As New PrintDocument With {.DocumentName = argTitle}
                AddHandler doc.PrintPage,
                    Sub(sender As Object, e As PrintPageEventArgs)
                        Dim bounds As Rectangle = e.MarginBounds
                        ' Fitting runs only on the first page; the margin width measured there
                        ' sets the font and widths for the whole document.
                        If font Is Nothing Then font = FitFont(e.Graphics, argGrid.Font.FontFamily, bounds.Width, lines, widths)
                        ' A 4 px gap is added between lines.
                        Dim lineHeight As Integer = font.Height + 4
                        Dim y As Integer = bounds.Top
                        e.Graphics.DrawString(argTitle, font, Brushes.Black, bounds.Left, y)
                        ' The title takes two line heights, leaving a blank line before the
                        ' header.
                        y += lineHeight * 2
                        DrawLine(e.Graphics, font, bounds.Left, y, widths, lines(0))
                        ' The rule under the header is drawn 2 px above the top of the first data
                        ' row.
                        e.Graphics.DrawLine(Pens.Black, bounds.Left, y + lineHeight - 2, bounds.Right, y + lineHeight - 2)
                        y += lineHeight
                        ' A row is drawn only if it fits entirely above the bottom margin; the
                        ' rest carries over to the next page.
                        Do While nextRow < lines.Count AndAlso y + lineHeight <= bounds.Bottom
                            DrawLine(e.Graphics, font, bounds.Left, y, widths, lines(nextRow))
                            y += lineHeight
                            nextRow += 1
                        Loop
                        ' While rows remain, PrintDocument raises PrintPage again for a new page.
                        e.HasMorePages = nextRow < lines.Count
                    End Sub
                Try
                    Return Print(doc)
                Finally
                    ' The font made by FitFont is disposed here, also when printing throws.
                    If font IsNot Nothing Then font.Dispose()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' 各列の幅を列の値の最大幅にした 9pt の字を返す（合計がページ幅を超えるときは入るまで字を小さくする）。
        ''' </summary>
        ''' <param name="argWidths">列の幅（戻り）</param>
        Private Shared Function FitFont(ByVal argGraphics As Graphics, ByVal argFamily As FontFamily, ByVal argPageWidth As Integer,
                                        ByVal argLines As List(Of List(Of String)), ByRef argWidths As List(Of Single)) As Font
            ' Sizing starts at 9pt and only ever shrinks.
            Dim size As Single = 9.0!
            Do
                Dim font As New Font(argFamily, size)
                ' Each column's width is the widest measured text in that column, header included,
                ' plus 8 px padding.
                argWidths = Enumerable.Range(0, argLines(0).Count).Select(
                    Function(i) argLines.Max(Function(l) argGraphics.MeasureString(l(i), font).Width) + 8).ToList()
                Dim total As Single = argWidths.Sum()
                ' The fitting font is returned undisposed; PrintGrid owns and disposes it.
                If total <= argPageWidth Then Return font
                font.Dispose()
                ' Shrinks by the overflow ratio with 2% slack. For example, total 1000 and page
                ' 700 give 9 × 0.7 × 0.98 ≈ 6.17pt; the loop then measures again, because text
                ' width does not scale exactly with size.
                size *= argPageWidth / total * 0.98!
            Loop
        End Function

        ''' <summary>
        ''' 1行分のセルを列の幅で並べて描く。
        ''' </summary>
        Private Shared Sub DrawLine(ByVal argGraphics As Graphics, ByVal argFont As Font, ByVal argLeft As Single, ByVal argTop As Integer,
                                   ByVal argWidths As List(Of Single), ByVal argTexts As List(Of String))
            Dim x As Single = argLeft
            For i As Integer = 0 To argWidths.Count - 1
                ' Text is not clipped; the widths are already the widest value in each column.
                argGraphics.DrawString(argTexts(i), argFont, Brushes.Black, x, argTop)
                ' The next column starts after this one's full width, so columns line up on every
                ' row.
                x += argWidths(i)
            Next
        End Sub

    End Class

End Namespace
