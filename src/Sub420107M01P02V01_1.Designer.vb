<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sub420107M01P02V01_1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelEx1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.LabelEx2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblCreateCnt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.btnCreateMail = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.btnCancel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCreateCnt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCreateMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelEx1
        '
        Me.LabelEx1.AutoSize = True
        Me.LabelEx1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.NONE
        Me.LabelEx1.GuideText = Nothing
        Me.LabelEx1.Location = New System.Drawing.Point(40, 26)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.Size = New System.Drawing.Size(398, 12)
        Me.LabelEx1.TabIndex = 0
        Me.LabelEx1.Text = "お届け先向けのメール生成用データを作成し、メールフォルダの下書きに作成します。"
        Me.LabelEx1.Value = "お届け先向けのメール生成用データを作成し、メールフォルダの下書きに作成します。"
        '
        'LabelEx2
        '
        Me.LabelEx2.AutoSize = True
        Me.LabelEx2.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.NONE
        Me.LabelEx2.GuideText = Nothing
        Me.LabelEx2.Location = New System.Drawing.Point(40, 60)
        Me.LabelEx2.Name = "LabelEx2"
        Me.LabelEx2.Size = New System.Drawing.Size(93, 12)
        Me.LabelEx2.TabIndex = 1
        Me.LabelEx2.Text = "生成用データ件数"
        Me.LabelEx2.Value = "生成用データ件数"
        '
        'lblCreateCnt
        '
        Me.lblCreateCnt.AutoSize = True
        Me.lblCreateCnt.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.NONE
        Me.lblCreateCnt.GuideText = Nothing
        Me.lblCreateCnt.Location = New System.Drawing.Point(184, 60)
        Me.lblCreateCnt.Name = "lblCreateCnt"
        Me.lblCreateCnt.Size = New System.Drawing.Size(11, 12)
        Me.lblCreateCnt.TabIndex = 2
        Me.lblCreateCnt.Text = "2"
        Me.lblCreateCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCreateCnt.Value = "2"
        '
        'btnCreateMail
        '
        Me.btnCreateMail.Assembly = ""
        Me.btnCreateMail.CanCustomilze = True
        Me.btnCreateMail.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.NONE
        Me.btnCreateMail.GuideText = Nothing
        Me.btnCreateMail.Location = New System.Drawing.Point(317, 117)
        Me.btnCreateMail.Method = ""
        Me.btnCreateMail.Name = "btnCreateMail"
        Me.btnCreateMail.Parameter = ""
        Me.btnCreateMail.Size = New System.Drawing.Size(75, 31)
        Me.btnCreateMail.TabIndex = 3
        Me.btnCreateMail.Text = "メール生成"
        Me.btnCreateMail.UseVisualStyleBackColor = True
        Me.btnCreateMail.Value = Nothing
        '
        'btnCancel
        '
        Me.btnCancel.Assembly = ""
        Me.btnCancel.CanCustomilze = True
        Me.btnCancel.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.NONE
        Me.btnCancel.GuideText = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(398, 117)
        Me.btnCancel.Method = ""
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Parameter = ""
        Me.btnCancel.Size = New System.Drawing.Size(75, 31)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Value = Nothing
        '
        'Sub420107M01P02V01_1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(485, 160)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnCreateMail)
        Me.Controls.Add(Me.lblCreateCnt)
        Me.Controls.Add(Me.LabelEx2)
        Me.Controls.Add(Me.LabelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Sub420107M01P02V01_1"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "届け先メール生成指示"
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCreateCnt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCreateMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelEx1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents LabelEx2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblCreateCnt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents btnCreateMail As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnCancel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
End Class
