Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.FileIO
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' ファイル取込・出力画面（CSV：1行目が列名、Shift-JIS）
''' </summary>
''' <remarks>
''' 出力は作業用テーブルのこの端末・呼出元プログラムIDの送り状を書き出す。
''' 取込はその列の送り状を、起動モードの入力区分の新しい発送予定データとして登録する（管理番号・追跡番号は使わない）。
''' </remarks>
Public Class Frm420107Z01T01V02_F01
    Inherits Form

#Region "定数"
    ''' <summary>ファイルの列</summary>
    Public Shared ReadOnly FILE_COLUMNS() As String = {
        "kanri_no", "tsuiseki_no", "haisoyoteidd_ymd", "todoke_kokyaku_zip", "todoke_kokyaku_adr1", "todoke_kokyaku_adr2",
        "todoke_kokyaku_adr3", "todoke_kokyaku1_nm", "todoke_kokyaku_tel", "goirai_kokyaku1_nm", "print_no", "yubin_sbt"}
    ''' <summary>取込で使わない列</summary>
    Private Shared ReadOnly m_NotImported() As String = {"kanri_no", "tsuiseki_no"}
    ''' <summary>起動モード別の取込データの入力区分（0：依頼、1：出荷、2：支店連携）</summary>
    Private Shared ReadOnly m_InputKbn() As String = {"1", "5", "7"}
#End Region

#Region "メンバ"
    ''' <summary>処理区分（1:取込 2:出力）</summary>
    Private m_SyoriKbn As String
    ''' <summary>呼出元プログラムID（出力する作業用テーブルの処理ID）</summary>
    Private m_ProgramId As String
    ''' <summary>ファイル</summary>
    Private txtFilePath As TextBox
    ''' <summary>参照ボタン</summary>
    Private WithEvents btnBrowse As Button
    ''' <summary>実行ボタン</summary>
    Private WithEvents btnExecute As Button
#End Region

    ''' <summary>起動モード</summary>
    Public Property StartMode As Integer

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argSyoriKbn">処理区分（1:取込 2:出力）</param>
    ''' <param name="argSyoriKbn2">処理区分２（呼出元は常に "2"）</param>
    ''' <param name="argProgramId">呼出元プログラムID</param>
    Public Sub New(ByVal argSyoriKbn As String, ByVal argSyoriKbn2 As String, ByVal argProgramId As String)
        ' argSyoriKbn2 is not kept.
        m_SyoriKbn = argSyoriKbn
        m_ProgramId = argProgramId
        ' Any value other than "1" is treated as output, here and in the handlers.
        Text = If(m_SyoriKbn = "1", "ファイル取込", "ファイル出力")
        Size = New Size(520, 110)
        StartPosition = FormStartPosition.CenterParent
        txtFilePath = New TextBox With {.Name = "txtFilePath", .Dock = DockStyle.Fill}
        btnBrowse = New Button With {.Name = "btnBrowse", .Text = "参照", .Dock = DockStyle.Right}
        btnExecute = New Button With {.Name = "btnExecute", .Text = If(m_SyoriKbn = "1", "取込", "出力"), .Dock = DockStyle.Bottom, .Height = 32}
        ' Docking is laid out from the last control added, so btnExecute takes the bottom,
        ' btnBrowse the right of what is left, and the text box fills the rest.
        Controls.Add(txtFilePath)
        Controls.Add(btnBrowse)
        Controls.Add(btnExecute)
    End Sub

#Region "イベント"
    ''' <summary>
    ''' 参照ボタン：取込は開く、出力は保存するファイルを選ぶ。
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        ' The cast gives both branches of If the common type FileDialog.
        Using dlg As FileDialog = If(m_SyoriKbn = "1", CType(New OpenFileDialog, FileDialog), New SaveFileDialog)
            dlg.Filter = "CSV (*.csv)|*.csv"
            ' Cancelling keeps the path already entered.
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtFilePath.Text = dlg.FileName
        End Using
    End Sub

    ''' <summary>
    ''' 実行ボタン：取込または出力を行い、終了を知らせて閉じる。
    ''' </summary>
    Private Sub btnExecute_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExecute.Click
        Dim path As String = txtFilePath.Text.Trim
        ' An empty path shows an error and touches no file.
        If path.Length = 0 Then
            MessageBox.Show(MessageManger.GetMessage("E0742019001", "ファイル"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        ' A failed import has already shown its own error; returning here skips the completion
        ' message and keeps the form open.
        If m_SyoriKbn = "1" AndAlso Not ImportFile(path) Then Return
        If m_SyoriKbn <> "1" Then ExportFile(path)
        ' The form's title (取込 or 出力) is inserted into the completion message.
        MessageBox.Show(MessageManger.GetMessage("I0742010205", Text), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
        DialogResult = DialogResult.OK
    End Sub
#End Region

#Region "処理"
    ''' <summary>
    ''' 作業用テーブルの送り状をファイルに書き出す。
    ''' </summary>
    Private Sub ExportFile(ByVal argPath As String)
        ' Only rows saved for m_ProgramId are read.
        Dim dt As DataTable = T070DpcPlnTrxHer.GetFwdShipmentData(m_ProgramId)
        ' An existing file is overwritten, in Shift-JIS.
        Using writer As New StreamWriter(argPath, False, Encoding.GetEncoding("shift_jis"))
            writer.WriteLine(String.Join(",", FILE_COLUMNS))
            For Each row As DataRow In dt.Rows
                ' Fields follow FILE_COLUMNS order; each value is trimmed, wrapped in quotes and
                ' has inner quotes doubled, so ab"c is written as "ab""c", and null becomes "".
                writer.WriteLine(String.Join(",", FILE_COLUMNS.Select(
                    Function(c) """" & Core.ReplaceNullValueAsString(row(c), String.Empty).Trim.Replace("""", """""") & """")))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' ファイルの送り状を発送予定データとして登録する。
    ''' </summary>
    ''' <returns>True：登録した</returns>
    Private Function ImportFile(ByVal argPath As String) As Boolean
        If Not File.Exists(argPath) Then
            MessageBox.Show(MessageManger.GetMessage("E0742019020"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Dim rows As New List(Of Dictionary(Of String, Object))
        ' TextFieldParser reads the quoted, doubled-quote fields that ExportFile writes.
        Using parser As New TextFieldParser(argPath, Encoding.GetEncoding("shift_jis"))
            parser.SetDelimiters(",")
            Try
                ' An empty file leaves header as Nothing and skips the loop, so no rows are read.
                Dim header() As String = If(parser.EndOfData, Nothing, parser.ReadFields())
                Do While Not parser.EndOfData
                    Dim fields() As String = parser.ReadFields()
                    ' The header must equal FILE_COLUMNS exactly, in order and case, and each line
                    ' must have as many fields as the header. The check runs per data line, so a
                    ' file with only a header is not checked and ends as "no data".
                    If Not header.SequenceEqual(FILE_COLUMNS) OrElse fields.Length <> header.Length Then Throw New MalformedLineException()
                    ' StartMode indexes m_InputKbn: 0 gives "1", 1 gives "5" and 2 gives "7". Each
                    ' row gets its own timestamp, taken when that line is read.
                    Dim values As New Dictionary(Of String, Object) From {{"input_kbn", m_InputKbn(StartMode)}, {"torikomi_ymd", DateTime.Now}}
                    For i As Integer = 0 To header.Length - 1
                        ' kanri_no and tsuiseki_no are dropped; the other values stay as strings.
                        If Not m_NotImported.Contains(header(i)) Then values(header(i)) = fields(i)
                    Next
                    rows.Add(values)
                Loop
            Catch ex As MalformedLineException
                ' 列の違う行・読めない行（引用符の閉じていない行など）
                MessageBox.Show(MessageManger.GetMessage("E0742019216", "データレイアウト"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Returning inside Using still closes the parser, and no rows are inserted.
                Return False
            End Try
        End Using
        ' A file with no data lines is rejected.
        If rows.Count = 0 Then
            MessageBox.Show(MessageManger.GetMessage("E0742019210", "ファイル"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' Inserted only after the whole file has parsed and passed the checks, so one bad line
        ' anywhere means nothing is registered.
        T070DpcPlnTrxHer.InsertPlanData(rows)
        Return True
    End Function
#End Region

End Class
