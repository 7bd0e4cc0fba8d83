''' <summary>
''' ファイル取込・出力画面
''' </summary>
Public Class Frm420107Z01T01V02_F01
    Inherits Form

#Region "メンバ"
    ''' <summary>処理区分（1:取込 2:出力）</summary>
    Private m_Kbn1 As String
    ''' <summary>処理区分２</summary>
    Private m_Kbn2 As String
    ''' <summary>呼出元プログラムID</summary>
    Private m_ProgramId As String
#End Region

    ''' <summary>起動モード</summary>
    Public Property StartMode As Integer

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argKbn1">処理区分（1:取込 2:出力）</param>
    ''' <param name="argKbn2">処理区分２</param>
    ''' <param name="argProgramId">呼出元プログラムID</param>
    Public Sub New(ByVal argKbn1 As String, ByVal argKbn2 As String, ByVal argProgramId As String)
        m_Kbn1 = argKbn1
        m_Kbn2 = argKbn2
        m_ProgramId = argProgramId
        Text = "ファイル取込・出力"
    End Sub
End Class
