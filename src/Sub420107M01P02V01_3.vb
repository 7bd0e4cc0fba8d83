' Shows a notice reporting how many items were generated and whether mail generation finished or
' stopped; the caller reads DialogResult, which closing sets to Cancel and the create-mail handler
' sets to OK.
Imports jp.pelrora.LabelPrintClient.Z01I01V01

''' <summary>
''' 生成通知画面
''' </summary>
Public Class Sub420107M01P02V01_3

    ''' <summary>
    ''' 生成通知画面
    ''' </summary>
    ''' <param name="argCreateCnt">生成件数</param>
    Public Sub New(ByVal argCreateCnt As Integer, ByVal argIsSuccess As Boolean)
        InitializeComponent()
        Me.lblCreateCnt.Text = argCreateCnt.ToString
        ' The flag picks only the message; the count shows either way, e.g. 0 beside a stopped
        ' message.
        If argIsSuccess Then
            Me.lblMessage.Text = "メール生成を終了"
        Else
            Me.lblMessage.Text = "メール生成を中止"
        End If
    End Sub

    ''' <summary>
    ''' 閉じるボタン押下時
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' メール作成ボタン押下時
    ''' </summary>
    Private Sub btnCreateMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Setting DialogResult closes a modally shown form, returning OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
