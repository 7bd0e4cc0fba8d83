''' <summary>
''' 送り状入力画面（発送履歴一覧の「新規」から開かれる）
''' </summary>
Public Class MainForm
    Inherits Form

#Region "メンバ"
    ''' <summary>起動モード</summary>
    Private m_Mode As Integer
    ''' <summary>入力区分</summary>
    Private m_InputKbn As String
#End Region

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argMode">起動モード</param>
    ''' <param name="argInputKbn">入力区分</param>
    Public Sub New(ByVal argMode As Integer, ByVal argInputKbn As String)
        m_Mode = argMode
        m_InputKbn = argInputKbn
        Text = "送り状入力"
    End Sub
End Class
