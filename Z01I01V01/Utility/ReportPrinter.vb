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
            Return PrinterStandIn.FilePrinter.Print(argDocument, SystemContext.SysInfo.PrintFolder)
        End Function

        ''' <summary>
        ''' 一覧の表示列と行を、帳票名・見出し付きの表にして印刷する（入りきらない行は次のページへ）。
        ''' </summary>
        ''' <param name="argTitle">帳票名（文書名）</param>
        ''' <param name="argGrid">印刷する一覧</param>
        ''' <returns>印刷したページ数</returns>
        Public Shared Function PrintGrid(ByVal argTitle As String, ByVal argGrid As DataGridView) As Integer
            Dim cols As List(Of DataGridViewColumn) = argGrid.Columns.Cast(Of DataGridViewColumn)().
                Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            Dim nextRow As Integer = 0
            Using doc As New PrintDocument With {.DocumentName = argTitle}, font As New Font(argGrid.Font.FontFamily, 9.0!)
                AddHandler doc.PrintPage,
                    Sub(sender As Object, e As PrintPageEventArgs)
                        Dim bounds As Rectangle = e.MarginBounds
                        Dim lineHeight As Integer = font.Height + 4
                        Dim y As Integer = bounds.Top
                        e.Graphics.DrawString(argTitle, font, Brushes.Black, bounds.Left, y)
                        y += lineHeight * 2
                        DrawLine(e.Graphics, font, bounds, y, cols, cols.Select(Function(c) c.HeaderText).ToList())
                        e.Graphics.DrawLine(Pens.Black, bounds.Left, y + lineHeight - 2, bounds.Right, y + lineHeight - 2)
                        y += lineHeight
                        Do While nextRow < argGrid.Rows.Count AndAlso y + lineHeight <= bounds.Bottom
                            Dim row As DataGridViewRow = argGrid.Rows(nextRow)
                            DrawLine(e.Graphics, font, bounds, y, cols, cols.Select(Function(c) CStr(row.Cells(c.Index).FormattedValue)).ToList())
                            y += lineHeight
                            nextRow += 1
                        Loop
                        e.HasMorePages = nextRow < argGrid.Rows.Count
                    End Sub
                Return Print(doc)
            End Using
        End Function

        ''' <summary>
        ''' 1行分のセルを列幅の比で並べて描く。
        ''' </summary>
        Private Shared Sub DrawLine(ByVal argGraphics As Graphics, ByVal argFont As Font, ByVal argBounds As Rectangle, ByVal argTop As Integer,
                                   ByVal argCols As List(Of DataGridViewColumn), ByVal argTexts As List(Of String))
            Dim total As Integer = argCols.Sum(Function(c) c.Width)
            Dim x As Single = argBounds.Left
            For i As Integer = 0 To argCols.Count - 1
                Dim width As Single = CSng(argBounds.Width * argCols(i).Width / total)
                argGraphics.DrawString(argTexts(i), argFont, Brushes.Black, New RectangleF(x, argTop, width, argFont.Height))
                x += width
            Next
        End Sub

    End Class

End Namespace
