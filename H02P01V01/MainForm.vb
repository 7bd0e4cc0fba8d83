Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' 送り状入力画面（発送履歴一覧の「新規」から開かれる。お届け先を入力し、渡された入力区分の発送予定データとして登録する）
''' </summary>
Public Class MainForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseSubForm

#Region "定数"
    ''' <summary>入力項目（列名, 見出し, 必須）</summary>
    Private Shared ReadOnly m_Items(,) As String = {
        {"todoke_kokyaku_zip", "郵便番号", ""}, {"todoke_kokyaku_adr1", "お届け先住所", ""},
        {"todoke_kokyaku1_nm", "お届け先名", "1"}, {"todoke_kokyaku_tel", "電話番号", ""}}
#End Region

#Region "メンバ"
    ''' <summary>入力区分</summary>
    Private m_InputKbn As String
    ''' <summary>登録ボタン</summary>
    Private WithEvents btnSave As Button
#End Region

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argMode">起動モード（1：新規）</param>
    ''' <param name="argInputKbn">入力区分（"01" など。先頭の 0 を除いて送り状の入力区分にする）</param>
    Public Sub New(ByVal argMode As Integer, ByVal argInputKbn As String)
        ' The code is kept exactly as passed; leading zeros are removed only at save time.
        m_InputKbn = argInputKbn
        Text = "送り状入力"
        Size = New Size(460, 230)
        StartPosition = FormStartPosition.CenterParent
        Dim panel As New TableLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True, .ColumnCount = 2}
        For i As Integer = 0 To m_Items.GetLength(0) - 1
            Dim txt As New EditText With {.Name = m_Items(i, 0), .GuideText = m_Items(i, 1), .IsRequired = (m_Items(i, 2) = "1"), .Width = 300}
            panel.Controls.Add(New Label With {.Text = m_Items(i, 1), .AutoSize = True, .Anchor = AnchorStyles.Left})
            panel.Controls.Add(txt)
            ' btnSave_Click reads only the controls in m_Controls, so a text box left out of this
            ' list is never saved.
            m_Controls.Add(txt)
        Next
        btnSave = New Button With {.Name = "btnSave", .Text = "登録", .Dock = DockStyle.Bottom, .Height = 32}
        Controls.Add(panel)
        Controls.Add(btnSave)
    End Sub

#Region "イベント"
    ''' <summary>
    ''' 登録ボタン：必須を確かめ、本日発送予定のデータとして登録して閉じる。
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        ' When CheckGroup returns False, nothing is inserted and the form stays open.
        If Not CheckGroup() Then Return
        ' TrimStart removes every leading zero, so "01" becomes "1" and "00" becomes an empty
        ' string; a Nothing code also gives an empty string. The date is today in 8-digit yyyyMMdd
        ' form.
        Dim values As New Dictionary(Of String, Object) From {
            {"input_kbn", If(m_InputKbn, String.Empty).TrimStart("0"c)}, {"haisoyoteidd_ymd", DateTime.Today.ToString("yyyyMMdd")}}
        For Each ctl As IControlEx In m_Controls
            values(DirectCast(ctl, Control).Name) = DirectCast(ctl, Control).Text.Trim
        Next
        ' The single row goes to InsertPlanData wrapped in a one-element list.
        T070DpcPlnTrxHer.InsertPlanData(New List(Of Dictionary(Of String, Object)) From {values})
        ' Setting DialogResult closes a form shown with ShowDialog and tells the caller the row
        ' was registered.
        DialogResult = DialogResult.OK
    End Sub
#End Region

End Class
