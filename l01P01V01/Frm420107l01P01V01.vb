''' <summary>
''' 帳票印刷画面
''' </summary>
Public Class Frm420107l01P01V01
    Inherits Form

#Region "メンバ"
    ''' <summary>印刷対象の管理番号</summary>
    Private m_KanriNoList As List(Of String)
    ''' <summary>呼出元プログラムID</summary>
    Private m_ProgramId As String
#End Region

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argKanriNoList">印刷対象の管理番号</param>
    ''' <param name="argProgramId">呼出元プログラムID</param>
    Public Sub New(ByVal argKanriNoList As List(Of String), ByVal argProgramId As String)
        m_KanriNoList = argKanriNoList
        m_ProgramId = argProgramId
        Text = "帳票印刷"
    End Sub
End Class
