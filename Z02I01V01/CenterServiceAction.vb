Imports Byd.Connection

''' <summary>
''' センタ連携処理
''' </summary>
Public Class CenterServiceAction

#Region "実行フラグ"
    ''' <summary>
    ''' センタ連携で実行する処理のフラグ
    ''' </summary>
    Public Class ExecuteFlg
        ''' <summary>ゆうパック予約</summary>
        Public YUPAC_YOYAKU As Boolean
        ''' <summary>郵便予約</summary>
        Public YUBIN_YOYAKU As Boolean
        ''' <summary>メール連携</summary>
        Public MAIL_RENKEI As Boolean
        ''' <summary>出荷先連携（出荷元送信）</summary>
        Public SYUKKASAKI_RENKEI_MOTO_SEND As Boolean
        ''' <summary>出荷先連携（出荷先送信）</summary>
        Public SYUKKASAKI_RENKEI_SAKI_SEND As Boolean
        ''' <summary>出荷先連携（受信）</summary>
        Public SYUKKASAKI_RENKEI_RECV As Boolean
    End Class
#End Region

    ''' <summary>出荷先連携データ受信件数</summary>
    Public Shared Property SyukaDataRcvCnt As Integer

    ''' <summary>
    ''' センタ連携を実行します。
    ''' </summary>
    Public Shared Function ExecuteCenterLinkageAction(ByVal argFlg As ExecuteFlg, ByVal argLoginUserId As String, ByVal argFormId As String, ByRef argErrMsg As String) As Boolean
        argErrMsg = String.Empty
        Return True
    End Function

    ''' <summary>
    ''' データをセンタへ送信します。
    ''' </summary>
    Public Shared Function SendData(ByVal argDataAccess As DataAccess, ByVal argKbn As String, ByVal argLoginUserId As String, ByVal argProgramId As String, ByRef argCount As Integer) As String
        argCount = 0
        Return String.Empty
    End Function

    ''' <summary>
    ''' 配達状況をサーバーへ問い合わせます。
    ''' </summary>
    Public Shared Sub ServerToiawase()
    End Sub

End Class
