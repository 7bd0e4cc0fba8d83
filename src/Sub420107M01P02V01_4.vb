' A modal dialog that copies the shipping-history records named by a list of management numbers.
' The constructor stores the list, a start mode and a flag. InitializeForm then fills in the
' record count, the database date, a copy count of one and the second time slot. The create button
' validates through CheckGroup and passes four values, with the start mode, to
' UnchinPrintEntity.CopyData: the date without slashes, a time code "01" or "02", and the copy
' count. It then closes the dialog with OK, while cancel closes it with Cancel.
Option Strict On
Option Explicit On
Option Infer Off

Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Public Class Sub420107M01P02V01_4
    Inherits BaseSubForm

#Region "定義部"
    Dim lstKANRI_NO As List(Of String)     '管理番号リスト
    Dim service As UnchinPrintEntity = Nothing
    ''' <summary>
    ''' Nothing assigned to an Integer yields 0, and the constructor always overwrites it.
    ''' </summary>
    Dim StartMode As Integer = Nothing
    Const DataName As String = "発送履歴"
    ''' <summary>
    ''' When True, an information message is shown before each copy, ahead of CopyData.
    ''' </summary>
    Private IsYuMailandKikakugai As Boolean = False
#End Region

#Region "初期化"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argKANRI_NOList"></param>
    ''' <creator></creator>
    ''' <create>20111105</create>
    ''' <update></update>
    ''' <remarks></remarks>
    Public Sub New(ByVal argKANRI_NOList As List(Of String), ByVal argStartMode As Integer, ByVal YuMailKikakugai As Boolean)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        lstKANRI_NO = argKANRI_NOList
        StartMode = argStartMode
        Me.IsYuMailandKikakugai = YuMailKikakugai
    End Sub


    ''' <summary>
    ''' 変数初期化を行う。
    ''' </summary>
    ''' <remarks></remarks>
    ''' <creator></creator>
    ''' <create>20111105</create>
    ''' <update></update>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ' Registers the entry controls with the base form's list, and CheckItem below checks the
        ' date and copy-count entries among them.
        m_Controls.Add(txtHAISOYOTEIDD_YMD)
        m_Controls.Add(txtCopyCnt)
        m_Controls.Add(btnCreate)
    End Sub


    ''' <summary>
    ''' 初期表示を行う。
    ''' </summary>
    ''' <remarks></remarks>
    ''' <creator></creator>
    ''' <create>20110530</create>
    ''' <update></update>
    Protected Overrides Sub InitializeForm()
        MyBase.InitializeForm()
        ' The label's text holds a "{0}" placeholder that is filled with the data name.
        LabelEx1.Text = LabelEx1.Text.Replace("{0}", DataName)
        ' This instance is only used here to read the database date, and the copy itself uses a
        ' new instance.
        service = New UnchinPrintEntity
        lblDataCnt.Text = lstKANRI_NO.Count.ToString
        txtHAISOYOTEIDD_YMD.Text = service.GetDBDate()
        txtCopyCnt.Text = "1"
        rdoHAISOYOTEITIME_KBN_02.Checked = True
        txtHAISOYOTEIDD_YMD.Focus()
    End Sub

    ''' <summary>
    ''' カスタマイズコントロールチェック共通処理
    ''' </summary>
    ''' <param name="argControl"></param>
    ''' <returns></returns>
    ''' <creator></creator>
    ''' <create>20110531</create>
    ''' <update></update>
    ''' <remarks></remarks>
    Protected Overrides Function CheckItem(ByVal argControl As IControlEx) As Boolean
        '返却値
        Select Case argControl.Id
            Case txtHAISOYOTEIDD_YMD.Id     '発送予定日時
                ' Trim makes a blank or space-only entry fail as missing.
                If String.IsNullOrEmpty(txtHAISOYOTEIDD_YMD.Text.Trim) Then
                    '必須チェック
                    MessageBox.Show(MessageManger.GetMessage("E0742019001", "発送予定日時"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Case txtCopyCnt.Id              'コピー部数
                If String.IsNullOrEmpty(txtCopyCnt.Text.Trim) Then
                    '必須チェック
                    MessageBox.Show(MessageManger.GetMessage("E0742019001", "コピー部数"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            ' Any other control, such as btnCreate, passes without a check.
            Case Else
        End Select
        Return True

    End Function


#End Region

#Region "イベント"
    ''' <summary>
    ''' データコピー
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <creator></creator>
    ''' <create>20111105</create>
    ''' <update></update>
    ''' <remarks></remarks>
    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        '20120727 upd start
        Dim intCopyCount As Int32 = 1
        ' Stops without copying or closing if any check fails.
        If Not CheckGroup() Then Return
        If Me.IsYuMailandKikakugai Then MessageBox.Show(MessageManger.GetMessage("I0742010051"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Dim copyService As New UnchinPrintEntity
        ' Empty text keeps the default of 1, and other text is parsed as an Integer.
        If Not String.IsNullOrEmpty(txtCopyCnt.Text) Then
            intCopyCount = Integer.Parse(txtCopyCnt.Text)
        End If
        ' The date reaches CopyData as yyyyMMdd, whether it was typed with slashes or set by the
        ' calendar. IIf returns Object, so ToString is needed under Option Strict. The time code
        ' is "01" when the first radio button is checked and "02" otherwise.
        copyService.CopyData(lstKANRI_NO, txtHAISOYOTEIDD_YMD.Text.Replace("/", String.Empty), IIf(rdoHAISOYOTEITIME_KBN_01.Checked, "01", "02").ToString, intCopyCount, StartMode)
        '20120727 upd end
        MessageBox.Show(MessageManger.GetMessage("I0742010024", DataName), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Setting DialogResult on a form shown with ShowDialog closes it and tells the caller that
        ' the data was copied.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' キャンセル
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <creator></creator>
    ''' <create>20111105</create>
    ''' <update></update>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' カレンダーコントロール押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <creator></creator>
    ''' <create>20111105</create>
    ''' <update></update>
    Private Sub btnHAISOYOTEIDD_YMD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHAISOYOTEIDD_YMD.Click
        Dim dlg As New jp.pelrora.LabelPrintClient.Z01I01V01.SubDateForm
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Fills the date in yyyyMMdd form, without slashes, which the Replace in
            ' btnCreate_Click leaves unchanged.
            txtHAISOYOTEIDD_YMD.Text = dlg.SelectDate.ToString("yyyyMMdd")
        End If
        ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is released
        ' here.
        dlg.Dispose()
    End Sub
#End Region
End Class
