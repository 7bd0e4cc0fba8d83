Imports System.Drawing.Printing
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' 送り状印刷画面（印刷データの1行を1枚の送り状として印刷する）
''' </summary>
''' <remarks>印刷すると retResult に "IF"（印刷済み）を返して閉じる。</remarks>
Public Class Frm420107P01P01V02
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseForm

#Region "プロパティ"
    ''' <summary>印字No</summary>
    Public Property ComPrintNo As String
    ''' <summary>帳票名</summary>
    Public Property ReportName As String
    ''' <summary>印刷データ</summary>
    Public Property PrintData As DataTable
    ''' <summary>IF検証エラー時に中断する</summary>
    Public Property IfError As Boolean
    ''' <summary>再印刷</summary>
    Public Property RePrint As Boolean
#End Region

#Region "メンバ"
    ''' <summary>帳票名と件数</summary>
    Private lblReport As Label
    ''' <summary>印刷ボタン</summary>
    Private WithEvents btnPrint As Button
#End Region

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        Size = New Size(400, 150)
        StartPosition = FormStartPosition.CenterParent
        lblReport = New Label With {.Name = "lblReport", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
        btnPrint = New Button With {.Name = "btnPrint", .Text = "印刷", .Dock = DockStyle.Bottom, .Height = 32}
        Controls.Add(lblReport)
        Controls.Add(btnPrint)
    End Sub

#Region "オーバーライド"
    ''' <summary>
    ''' 帳票名と印刷枚数を表示する。
    ''' </summary>
    Protected Overrides Sub Initialize()
        ProgramName = "送り状印刷"
        ' ReportName and PrintData must be set before Initialize runs. One sheet is printed per
        ' row, so a 3-row table shows the report name followed by "3枚".
        lblReport.Text = String.Format("{0}　{1}枚", ReportName, PrintData.Rows.Count)
    End Sub
#End Region

#Region "イベント"
    ''' <summary>
    ''' 印刷ボタン：送り状を印刷し、"IF" を返して閉じる。
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        ' index is captured by the PrintPage lambda and keeps its value between pages, so the
        ' first page prints row 0, the second row 1, and so on.
        Dim index As Integer = 0
        ' The Using block disposes the document and the 11-point font in the form's font family
        ' only after ReportPrinter.Print has returned.
        Using doc As New PrintDocument With {.DocumentName = ComPrintNo}, labelFont As New Font(Me.Font.FontFamily, 11.0!)
            AddHandler doc.PrintPage,
                Sub(s As Object, pe As PrintPageEventArgs)
                    ' The first page reads row 0, so PrintData must hold at least one row when
                    ' printing starts.
                    Dim row As DataRow = PrintData.Rows(index)
                    Dim value As Func(Of String, String) = Function(name) Core.ReplaceNullValueAsString(row(name), String.Empty).Trim
                    ' Each label has eight lines; the three address parts are joined with no
                    ' separator.
                    Dim lines() As String = {ReportName, "追跡番号　" & value("tsuiseki_no"), "〒" & value("todoke_kokyaku_zip"),
                        value("todoke_kokyaku_adr1") & value("todoke_kokyaku_adr2") & value("todoke_kokyaku_adr3"),
                        value("todoke_kokyaku1_nm") & "　様", "TEL　" & value("todoke_kokyaku_tel"),
                        "ご依頼主　" & value("goirai_kokyaku1_nm"), "管理番号　" & value("kanri_no")}
                    For i As Integer = 0 To lines.Length - 1
                        ' Line i is drawn i × (font height + 8) pixels below the top margin; with
                        ' a font Height of 18, the fourth line (i = 3) sits 78 pixels down.
                        pe.Graphics.DrawString(lines(i), labelFont, Brushes.Black, pe.MarginBounds.Left, pe.MarginBounds.Top + i * (labelFont.Height + 8))
                    Next
                    index += 1
                    ' With 3 rows, pages 1 and 2 leave HasMorePages True, and page 3 sets it False
                    ' once index reaches 3.
                    pe.HasMorePages = index < PrintData.Rows.Count
                End Sub
            ReportPrinter.Print(doc)
        End Using
        ' retResult is set and the form closed only after Print returns; an exception during
        ' printing skips both.
        retResult = "IF"
        Close()
    End Sub
#End Region

End Class
