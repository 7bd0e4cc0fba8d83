<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sub420107M01P02V01_4
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseSubForm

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
        Me.LabelEx1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblDataCnt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.btnCreate = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnCancel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.LabelEx3 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx4 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.btnHAISOYOTEIDD_YMD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.txtHAISOYOTEIDD_YMD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
        Me.txtCopyCnt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.rdoHAISOYOTEITIME_KBN_01 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoHAISOYOTEITIME_KBN_02 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDataCnt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCreate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnHAISOYOTEIDD_YMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHAISOYOTEIDD_YMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCopyCnt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelEx1
        '
        Me.LabelEx1.AutoSize = True
        Me.LabelEx1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Key0
        Me.LabelEx1.GuideText = Nothing
        Me.LabelEx1.Location = New System.Drawing.Point(12, 23)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.Size = New System.Drawing.Size(283, 12)
        Me.LabelEx1.TabIndex = 0
        Me.LabelEx1.Text = "{0}データを元にして、発送予定データのコピーを作成します。"
        Me.LabelEx1.Value = "{0}データを元にして、発送予定データのコピーを作成します。"
        '
        'LabelEx2
        '
        Me.LabelEx2.AutoSize = True
        Me.LabelEx2.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Key0
        Me.LabelEx2.GuideText = Nothing
        Me.LabelEx2.Location = New System.Drawing.Point(12, 57)
        Me.LabelEx2.Name = "LabelEx2"
        Me.LabelEx2.Size = New System.Drawing.Size(87, 12)
        Me.LabelEx2.TabIndex = 1
        Me.LabelEx2.Text = "対象データ件数："
        Me.LabelEx2.Value = "対象データ件数："
        '
        'lblDataCnt
        '
        Me.lblDataCnt.AutoSize = True
        Me.lblDataCnt.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Key0
        Me.lblDataCnt.GuideText = Nothing
        Me.lblDataCnt.Location = New System.Drawing.Point(127, 57)
        Me.lblDataCnt.Name = "lblDataCnt"
        Me.lblDataCnt.Size = New System.Drawing.Size(11, 12)
        Me.lblDataCnt.TabIndex = 2
        Me.lblDataCnt.Text = "2"
        Me.lblDataCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDataCnt.Value = "2"
        '
        'btnCreate
        '
        Me.btnCreate.Assembly = ""
        Me.btnCreate.CanCustomilze = True
        Me.btnCreate.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Key0
        Me.btnCreate.GuideText = Nothing
        Me.btnCreate.Location = New System.Drawing.Point(206, 142)
        Me.btnCreate.Method = ""
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Parameter = ""
        Me.btnCreate.Size = New System.Drawing.Size(75, 31)
        Me.btnCreate.TabIndex = 6
        Me.btnCreate.Text = "生成する"
        Me.btnCreate.UseVisualStyleBackColor = True
        Me.btnCreate.Value = Nothing
        '
        'btnCancel
        '
        Me.btnCancel.Assembly = ""
        Me.btnCancel.CanCustomilze = True
        Me.btnCancel.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Key0
        Me.btnCancel.GuideText = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(287, 142)
        Me.btnCancel.Method = ""
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Parameter = ""
        Me.btnCancel.Size = New System.Drawing.Size(75, 31)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Value = Nothing
        '
        'LabelEx3
        '
        Me.LabelEx3.AutoSize = True
        Me.LabelEx3.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Key0
        Me.LabelEx3.GuideText = Nothing
        Me.LabelEx3.Location = New System.Drawing.Point(16, 81)
        Me.LabelEx3.Name = "LabelEx3"
        Me.LabelEx3.Size = New System.Drawing.Size(83, 12)
        Me.LabelEx3.TabIndex = 1
        Me.LabelEx3.Text = "発送予定日時："
        Me.LabelEx3.Value = "発送予定日時："
        '
        'LabelEx4
        '
        Me.LabelEx4.AutoSize = True
        Me.LabelEx4.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Key0
        Me.LabelEx4.GuideText = Nothing
        Me.LabelEx4.Location = New System.Drawing.Point(37, 106)
        Me.LabelEx4.Name = "LabelEx4"
        Me.LabelEx4.Size = New System.Drawing.Size(62, 12)
        Me.LabelEx4.TabIndex = 1
        Me.LabelEx4.Text = "コピー部数："
        Me.LabelEx4.Value = "コピー部数："
        '
        'btnHAISOYOTEIDD_YMD
        '
        Me.btnHAISOYOTEIDD_YMD.Assembly = ""
        Me.btnHAISOYOTEIDD_YMD.CanCustomilze = True
        Me.btnHAISOYOTEIDD_YMD.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Key0
        Me.btnHAISOYOTEIDD_YMD.GuideText = Nothing
        Me.btnHAISOYOTEIDD_YMD.Location = New System.Drawing.Point(189, 76)
        Me.btnHAISOYOTEIDD_YMD.Method = ""
        Me.btnHAISOYOTEIDD_YMD.Name = "btnHAISOYOTEIDD_YMD"
        Me.btnHAISOYOTEIDD_YMD.Parameter = ""
        Me.btnHAISOYOTEIDD_YMD.Size = New System.Drawing.Size(23, 23)
        Me.btnHAISOYOTEIDD_YMD.TabIndex = 2
        Me.btnHAISOYOTEIDD_YMD.TabStop = False
        Me.btnHAISOYOTEIDD_YMD.Text = "▼"
        Me.btnHAISOYOTEIDD_YMD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHAISOYOTEIDD_YMD.UseVisualStyleBackColor = True
        Me.btnHAISOYOTEIDD_YMD.Value = Nothing
        '
        'txtHAISOYOTEIDD_YMD
        '
        Me.txtHAISOYOTEIDD_YMD.BackColor = System.Drawing.Color.Yellow
        Me.txtHAISOYOTEIDD_YMD.BgColor = System.Drawing.Color.Yellow
        Me.txtHAISOYOTEIDD_YMD.CanCustomilze = True
        Me.txtHAISOYOTEIDD_YMD.DateFormat = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.NH_DateTimeFormat.yyyyMMdd
        Me.txtHAISOYOTEIDD_YMD.FocusColor = System.Drawing.Color.LightBlue
        Me.txtHAISOYOTEIDD_YMD.Format = Nothing
        Me.txtHAISOYOTEIDD_YMD.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Key1
        Me.txtHAISOYOTEIDD_YMD.GuideText = Nothing
        Me.txtHAISOYOTEIDD_YMD.HighLightText = True
        Me.txtHAISOYOTEIDD_YMD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHAISOYOTEIDD_YMD.IsRequired = True
        Me.txtHAISOYOTEIDD_YMD.LinkLabelControl = Nothing
        Me.txtHAISOYOTEIDD_YMD.Location = New System.Drawing.Point(105, 78)
        Me.txtHAISOYOTEIDD_YMD.MaxLength = 8
        Me.txtHAISOYOTEIDD_YMD.Name = "txtHAISOYOTEIDD_YMD"
        Me.txtHAISOYOTEIDD_YMD.Size = New System.Drawing.Size(78, 19)
        Me.txtHAISOYOTEIDD_YMD.TabIndex = 1
        Me.txtHAISOYOTEIDD_YMD.Value = ""
        '
        'txtCopyCnt
        '
        Me.txtCopyCnt.AllowSpace = False
        Me.txtCopyCnt.BackColor = System.Drawing.Color.Yellow
        Me.txtCopyCnt.BgColor = System.Drawing.Color.Yellow
        Me.txtCopyCnt.CanCustomilze = True
        Me.txtCopyCnt.FocusColor = System.Drawing.Color.LightBlue
        Me.txtCopyCnt.Format = Nothing
        Me.txtCopyCnt.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Key1
        Me.txtCopyCnt.GuideText = Nothing
        Me.txtCopyCnt.HighLightText = True
        Me.txtCopyCnt.IsRequired = True
        Me.txtCopyCnt.LinkLabelControl = Nothing
        Me.txtCopyCnt.Location = New System.Drawing.Point(105, 103)
        Me.txtCopyCnt.MaxLength = 3
        Me.txtCopyCnt.Name = "txtCopyCnt"
        Me.txtCopyCnt.Size = New System.Drawing.Size(28, 19)
        Me.txtCopyCnt.TabIndex = 5
        Me.txtCopyCnt.Tag = "9"
        Me.txtCopyCnt.Text = "999"
        Me.txtCopyCnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCopyCnt.Value = "999"
        '
        'rdoHAISOYOTEITIME_KBN_01
        '
        Me.rdoHAISOYOTEITIME_KBN_01.AutoSize = True
        Me.rdoHAISOYOTEITIME_KBN_01.CanCustomilze = True
        Me.rdoHAISOYOTEITIME_KBN_01.Checked = True
        Me.rdoHAISOYOTEITIME_KBN_01.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Key0
        Me.rdoHAISOYOTEITIME_KBN_01.GuideText = Nothing
        Me.rdoHAISOYOTEITIME_KBN_01.Location = New System.Drawing.Point(234, 79)
        Me.rdoHAISOYOTEITIME_KBN_01.Name = "rdoHAISOYOTEITIME_KBN_01"
        Me.rdoHAISOYOTEITIME_KBN_01.Size = New System.Drawing.Size(47, 16)
        Me.rdoHAISOYOTEITIME_KBN_01.TabIndex = 3
        Me.rdoHAISOYOTEITIME_KBN_01.TabStop = True
        Me.rdoHAISOYOTEITIME_KBN_01.Text = "午前"
        Me.rdoHAISOYOTEITIME_KBN_01.UseVisualStyleBackColor = True
        Me.rdoHAISOYOTEITIME_KBN_01.Value = True
        '
        'rdoHAISOYOTEITIME_KBN_02
        '
        Me.rdoHAISOYOTEITIME_KBN_02.AutoSize = True
        Me.rdoHAISOYOTEITIME_KBN_02.CanCustomilze = True
        Me.rdoHAISOYOTEITIME_KBN_02.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.Key0
        Me.rdoHAISOYOTEITIME_KBN_02.GuideText = Nothing
        Me.rdoHAISOYOTEITIME_KBN_02.Location = New System.Drawing.Point(296, 79)
        Me.rdoHAISOYOTEITIME_KBN_02.Name = "rdoHAISOYOTEITIME_KBN_02"
        Me.rdoHAISOYOTEITIME_KBN_02.Size = New System.Drawing.Size(47, 16)
        Me.rdoHAISOYOTEITIME_KBN_02.TabIndex = 4
        Me.rdoHAISOYOTEITIME_KBN_02.Text = "午後"
        Me.rdoHAISOYOTEITIME_KBN_02.UseVisualStyleBackColor = True
        Me.rdoHAISOYOTEITIME_KBN_02.Value = False
        '
        'Sub420107M01P02V01_4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 190)
        Me.Controls.Add(Me.rdoHAISOYOTEITIME_KBN_01)
        Me.Controls.Add(Me.rdoHAISOYOTEITIME_KBN_02)
        Me.Controls.Add(Me.txtCopyCnt)
        Me.Controls.Add(Me.btnHAISOYOTEIDD_YMD)
        Me.Controls.Add(Me.txtHAISOYOTEIDD_YMD)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnCreate)
        Me.Controls.Add(Me.lblDataCnt)
        Me.Controls.Add(Me.LabelEx4)
        Me.Controls.Add(Me.LabelEx3)
        Me.Controls.Add(Me.LabelEx2)
        Me.Controls.Add(Me.LabelEx1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Sub420107M01P02V01_4"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "発送履歴データコピー"
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDataCnt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCreate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnHAISOYOTEIDD_YMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHAISOYOTEIDD_YMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCopyCnt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelEx1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents LabelEx2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblDataCnt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents btnCreate As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnCancel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents LabelEx3 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents LabelEx4 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents btnHAISOYOTEIDD_YMD As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents txtHAISOYOTEIDD_YMD As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
    Friend WithEvents txtCopyCnt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents rdoHAISOYOTEITIME_KBN_01 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoHAISOYOTEITIME_KBN_02 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
End Class
