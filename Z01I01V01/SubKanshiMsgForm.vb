''' <summary>
''' 監視メッセージ画面
''' </summary>
''' <remarks>
''' 監視処理の状態（実行中フラグ・開始時刻・間隔）を共有し、監視で届いたメッセージがあるときだけ一覧表示する。
''' </remarks>
Public Class SubKanshiMsgForm
    Inherits Form

    ''' <summary>
    ''' Messages waiting to be shown: AddMessage appends to this list, and RefreshForm moves them
    ''' into the window and empties it.
    ''' </summary>
    Private Shared ReadOnly s_Messages As New List(Of String)
    ''' <summary>
    ''' A single window is reused across RefreshForm calls, so new messages join the ones already
    ''' listed.
    ''' </summary>
    Private Shared s_Instance As SubKanshiMsgForm
    Private ReadOnly m_List As New ListBox

#Region "共有プロパティ"
    ''' <summary>
    ''' 監視対象の処理（削除・照会など）が実行中か
    ''' </summary>
    Public Shared Property ExecuteExists As Boolean

    ''' <summary>
    ''' 監視開始時刻（時単位）
    ''' </summary>
    Public Shared Property LoadTime As Date

    ''' <summary>
    ''' 監視間隔（時間）
    ''' </summary>
    Public Shared Property KanshiInterval As Integer
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Private Sub New()
        Text = "監視メッセージ"
        ShowInTaskbar = False
        ' Stays above other windows so messages are seen while other screens are active.
        TopMost = True
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(420, 160)
        m_List.Dock = DockStyle.Fill
        Controls.Add(m_List)
    End Sub
#End Region

#Region "共有メソッド"
    ''' <summary>
    ''' 監視メッセージを追加する（次の RefreshForm で表示）。
    ''' </summary>
    ''' <param name="argMessage">メッセージ</param>
    Public Shared Sub AddMessage(ByVal argMessage As String)
        ' The time is taken when the message is added, not when it is shown, for example "14:05  "
        ' followed by the text.
        s_Messages.Add(Now.ToString("HH:mm") & "  " & argMessage)
    End Sub

    ''' <summary>
    ''' 未表示の監視メッセージがあれば画面に追加して表示する。なければ何もしない。
    ''' </summary>
    Public Shared Sub RefreshForm()
        ' With nothing pending, no window is created or shown.
        If s_Messages.Count = 0 Then Return
        ' A closed modeless form is disposed, so a fresh window is built after the user has closed
        ' the previous one.
        If s_Instance Is Nothing OrElse s_Instance.IsDisposed Then s_Instance = New SubKanshiMsgForm()
        ' Pending messages are appended after the lines already listed; earlier lines are kept.
        s_Instance.m_List.Items.AddRange(s_Messages.ToArray())
        s_Messages.Clear()
        s_Instance.Show()
        s_Instance.Activate()
    End Sub
#End Region

End Class
