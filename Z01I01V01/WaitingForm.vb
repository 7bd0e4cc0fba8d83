Imports System.Text.RegularExpressions

''' <summary>
''' 処理中画面
''' </summary>
''' <remarks>表示されると呼出元画面の ProcessWithWaitingForm(Me) を実行し、結果 True で OK、False で Abort として閉じる。処理は Name で選ばれる。</remarks>
Public Class WaitingForm
    Inherits Form

    ''' <summary>
    ''' The screen whose ProcessWithWaitingForm does the work; OnShown calls it on the UI thread.
    ''' </summary>
    Private ReadOnly m_Owner As Forms.BaseForm
    Private ReadOnly m_Message As New Label
    Private ReadOnly m_Progress As New ProgressBar

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argOwner">処理を行う画面</param>
    Public Sub New(ByVal argOwner As Forms.BaseForm)
        m_Owner = argOwner
        Text = "処理中"
        FormBorderStyle = FormBorderStyle.FixedDialog
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(360, 90)
        m_Message.SetBounds(12, 12, 336, 36)
        m_Message.Text = "処理中です。しばらくお待ちください。"
        m_Progress.SetBounds(12, 56, 336, 20)
        ' Marquee shows activity until SetMessage receives a percentage.
        m_Progress.Style = ProgressBarStyle.Marquee
        Controls.Add(m_Message)
        Controls.Add(m_Progress)
    End Sub
#End Region

#Region "メソッド"
    ''' <summary>
    ''' メッセージを表示する。末尾が「nn%」なら進捗バーにも反映する。
    ''' </summary>
    ''' <param name="argMessage">メッセージ</param>
    Public Sub SetMessage(ByVal argMessage As String)
        m_Message.Text = argMessage
        ' Only a percentage at the very end counts: for "処理中 45%" the bar switches to Continuous
        ' at 45, and values over 100 are capped.
        Dim m As Match = Regex.Match(argMessage, "(\d+)%$")
        If m.Success Then
            m_Progress.Style = ProgressBarStyle.Continuous
            m_Progress.Value = Math.Min(100, CInt(m.Groups(1).Value))
        End If
        ' The work blocks the UI thread, so pending paint messages are processed here to show the
        ' new text and bar.
        Application.DoEvents()
    End Sub
#End Region

#Region "イベント"
    ''' <summary>
    ''' 表示後に処理を実行して閉じる。
    ''' </summary>
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        ' Lets the form paint before the work starts.
        Application.DoEvents()
        ' True closes as OK and False as Abort; setting DialogResult closes a modal form once this
        ' handler returns.
        DialogResult = If(m_Owner.ProcessWithWaitingForm(Me), DialogResult.OK, DialogResult.Abort)
        ' Setting DialogResult does not close a modeless form, so it is closed here.
        If Not Modal Then Close()
    End Sub
#End Region

End Class
