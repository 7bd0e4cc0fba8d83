<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sub420107M01P02V01_2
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
        Me.components = New System.ComponentModel.Container()
        Me.LabelEx2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblCreateCnt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.btnCancel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.progressBar = New System.Windows.Forms.ProgressBar()
        Me.lblFinishCnt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.LabelEx3 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.tmrLoop = New System.Windows.Forms.Timer(Me.components)
        CType(Me.LabelEx2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCreateCnt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.lblFinishCnt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelEx2
        '
        Me.LabelEx2.AutoSize = True
        Me.LabelEx2.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx2.GuideText = Nothing
        Me.LabelEx2.Location = New System.Drawing.Point(6, 27)
        Me.LabelEx2.Name = "LabelEx2"
        Me.LabelEx2.Size = New System.Drawing.Size(93, 12)
        Me.LabelEx2.TabIndex = 1
        Me.LabelEx2.Text = "生成用データ件数"
        Me.LabelEx2.Value = "生成用データ件数"
        '
        'lblCreateCnt
        '
        Me.lblCreateCnt.AutoSize = True
        Me.lblCreateCnt.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblCreateCnt.GuideText = Nothing
        Me.lblCreateCnt.Location = New System.Drawing.Point(133, 27)
        Me.lblCreateCnt.Name = "lblCreateCnt"
        Me.lblCreateCnt.Size = New System.Drawing.Size(11, 12)
        Me.lblCreateCnt.TabIndex = 2
        Me.lblCreateCnt.Text = "2"
        Me.lblCreateCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCreateCnt.Value = "2"
        '
        'btnCancel
        '
        Me.btnCancel.Assembly = ""
        Me.btnCancel.CanCustomilze = True
        Me.btnCancel.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnCancel.GuideText = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(425, 122)
        Me.btnCancel.Method = ""
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Parameter = ""
        Me.btnCancel.Size = New System.Drawing.Size(75, 31)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Value = Nothing
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.progressBar)
        Me.GroupBox1.Controls.Add(Me.lblFinishCnt)
        Me.GroupBox1.Controls.Add(Me.LabelEx3)
        Me.GroupBox1.Controls.Add(Me.lblCreateCnt)
        Me.GroupBox1.Controls.Add(Me.LabelEx2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(493, 100)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "生成中"
        '
        'progressBar
        '
        Me.progressBar.Location = New System.Drawing.Point(5, 59)
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(483, 26)
        Me.progressBar.TabIndex = 5
        '
        'lblFinishCnt
        '
        Me.lblFinishCnt.AutoSize = True
        Me.lblFinishCnt.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblFinishCnt.GuideText = Nothing
        Me.lblFinishCnt.Location = New System.Drawing.Point(444, 27)
        Me.lblFinishCnt.Name = "lblFinishCnt"
        Me.lblFinishCnt.Size = New System.Drawing.Size(11, 12)
        Me.lblFinishCnt.TabIndex = 4
        Me.lblFinishCnt.Text = "2"
        Me.lblFinishCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFinishCnt.Value = "2"
        '
        'LabelEx3
        '
        Me.LabelEx3.AutoSize = True
        Me.LabelEx3.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx3.GuideText = Nothing
        Me.LabelEx3.Location = New System.Drawing.Point(305, 27)
        Me.LabelEx3.Name = "LabelEx3"
        Me.LabelEx3.Size = New System.Drawing.Size(105, 12)
        Me.LabelEx3.TabIndex = 3
        Me.LabelEx3.Text = "生成完了データ件数"
        Me.LabelEx3.Value = "生成完了データ件数"
        '
        'tmrLoop
        '
        Me.tmrLoop.Enabled = True
        Me.tmrLoop.Interval = 1000
        '
        'Sub420107M01P02V01_2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(517, 165)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Sub420107M01P02V01_2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "届け先メール生成中"
        CType(Me.LabelEx2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCreateCnt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.lblFinishCnt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelEx2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblCreateCnt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents btnCancel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents progressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lblFinishCnt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents LabelEx3 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents tmrLoop As System.Windows.Forms.Timer
End Class
