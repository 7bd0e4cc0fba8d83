''' <summary>
''' 集約処理の発送履歴印刷画面
''' </summary>
Public Class ShipmentHistoryPrintForm
    Inherits Form

#Region "メンバ"
    ''' <summary>呼出元プログラムID</summary>
    Private m_ProgramId As String
    ''' <summary>起動モード</summary>
    Private m_StartMode As Integer
#End Region

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argProgramId">呼出元プログラムID</param>
    ''' <param name="argStartMode">起動モード</param>
    Public Sub New(ByVal argProgramId As String, ByVal argStartMode As Integer)
        m_ProgramId = argProgramId
        m_StartMode = argStartMode
        Text = "発送履歴印刷"
    End Sub
End Class
