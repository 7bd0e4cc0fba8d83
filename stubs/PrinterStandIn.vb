' Stand-in for the printer (the device behind System.Drawing.Printing). Under Mono with no printer
' installed PrintDocument.Print throws InvalidPrinterException, so this stand-in runs the document's
' page loop itself (BeginPrint, PrintPage until HasMorePages is False, EndPrint) and writes each page
' as a PNG file (A4 at 100 dpi, the 1/100 inch units of printing) into the given folder.

Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection

Namespace PrinterStandIn

    ''' <summary>
    ''' ページをファイルに書き出すプリンター
    ''' </summary>
    Public Module FilePrinter

        ''' <summary>A4 の大きさ（1/100 インチ）</summary>
        Private ReadOnly m_Page As New Rectangle(0, 0, 827, 1169)

        ''' <summary>
        ''' 文書を印刷し、ページを「文書名_日時_ページ番号.png」としてフォルダ（相対パスはアプリケーションフォルダから）に書き出す。
        ''' </summary>
        ''' <param name="argDocument">印刷する文書</param>
        ''' <param name="argFolder">出力フォルダ</param>
        ''' <returns>印刷したページ数</returns>
        Public Function Print(ByVal argDocument As PrintDocument, ByVal argFolder As String) As Integer
            Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, argFolder)
            Directory.CreateDirectory(folder)
            Dim stamp As String = DateTime.Now.ToString("yyyyMMddHHmmssfff")
            Dim pages As Integer = 0
            Raise(argDocument, "OnBeginPrint", New PrintEventArgs)
            Dim more As Boolean = True
            Do While more
                Using bmp As New Bitmap(m_Page.Width, m_Page.Height)
                    bmp.SetResolution(100, 100)
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.Clear(Color.White)
                        Dim margin As Rectangle = Rectangle.Inflate(m_Page, -50, -50)
                        Dim e As New PrintPageEventArgs(g, margin, m_Page, argDocument.DefaultPageSettings)
                        Raise(argDocument, "OnPrintPage", e)
                        more = e.HasMorePages AndAlso Not e.Cancel
                    End Using
                    pages += 1
                    bmp.Save(Path.Combine(folder, String.Format("{0}_{1}_{2:000}.png", argDocument.DocumentName, stamp, pages)), ImageFormat.Png)
                End Using
            Loop
            Raise(argDocument, "OnEndPrint", New PrintEventArgs)
            Return pages
        End Function

        ''' <summary>
        ''' 文書の印刷イベントを起こす（PrintDocument の Protected メソッドを呼ぶ）。
        ''' </summary>
        Private Sub Raise(ByVal argDocument As PrintDocument, ByVal argMethod As String, ByVal argArgs As EventArgs)
            GetType(PrintDocument).GetMethod(argMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(argDocument, {argArgs})
        End Sub

    End Module

End Namespace
