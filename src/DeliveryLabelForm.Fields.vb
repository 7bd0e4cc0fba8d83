Option Strict On
Option Explicit On
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Service.Interface
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Service
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Partial Public Class DeliveryLabelForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseForm

    'DB為替サービス
    '機能クラス

    ''' <summary>
    ''' スタータス
    ''' </summary>
    ''' <remarks></remarks>
    Dim tsuiseki_no_torikomi_flg As String = "0"


    Dim gomiFlg As Boolean = False

    ''' <summary>
    ''' スタータス
    ''' </summary>
    ''' <remarks></remarks>
    Dim gomiSearchFlg As Boolean = False

    '出荷先ユーザー判定
    Private SyukaSakiUser As Boolean = False

    ''' <summary>
    ''' ハイパーリンクURL
    ''' </summary>
    ''' <remarks></remarks>
    Private HyperLinkUrl As String = String.Empty

    ''' <summary>
    ''' ハイパーリンクパラメータ
    ''' </summary>
    ''' <remarks></remarks>
    Private HyperLinkParam As String = String.Empty

#Region "グローバル変数"

    ''' <summary>
    ''' 監視中フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Kanshi As Boolean = False

    ''' <summary>
    ''' 運賃台帳作成不可
    ''' </summary>
    ''' <remarks></remarks>
    Private m_UnchinKahi As Boolean = False

    ''' <summary>
    ''' 運賃台帳作成件数
    ''' </summary>
    ''' <remarks></remarks>
    Private m_UnchinCount As Integer = 0
    ''' <summary>
    ''' 運賃台帳作成成功
    ''' </summary>
    ''' <remarks></remarks>
    Private m_UnchinSuccess As Integer = 0
    ''' <summary>
    ''' 運賃台帳作成エラー
    ''' </summary>
    ''' <remarks></remarks>
    Private m_UnchinError As Integer = 0

    ''' <summary>
    ''' 顧客マスタ登録件数
    ''' </summary>
    ''' <remarks></remarks>
    Private m_KokyakuInsertCount As Integer = 0
    ''' <summary>
    ''' 顧客マスタ登録成功
    ''' </summary>
    ''' <remarks></remarks>
    Private m_KokyakuInsertSuccess As Integer = 0
    ''' <summary>
    ''' 顧客マスタ登録エラー
    ''' </summary>
    ''' <remarks></remarks>
    Private m_KokyakuInsertError As Integer = 0

    ''' <summary>
    ''' 顧客マスタ更新件数
    ''' </summary>
    ''' <remarks></remarks>
    Private m_KokyakuUpdateCount As Integer = 0
    ''' <summary>
    ''' 顧客マスタ更新成功
    ''' </summary>
    ''' <remarks></remarks>
    Private m_KokyakuUpdateSuccess As Integer = 0
    ''' <summary>
    ''' 顧客マスタ更新エラー
    ''' </summary>
    ''' <remarks></remarks>
    Private m_KokyakuUpdateError As Integer = 0

#End Region

    ''' <summary>
    ''' 配状種別：02未到着訂正情報一覧取得用データテーブル
    ''' </summary>
    ''' <remarks></remarks>
    Dim HaiSTListDT As T070SigStgMst.T070SigStgMstDataTable = T070SigStgMst.GetCodeList("34")

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If SystemContext.Initialize = False Then Exit Sub

        'DEBUG
        SystemContext.ComMemberID = "001     "
        ' Reached only when SystemContext.Initialize returned True. On False the constructor
        ' leaves before any session value below is set.
        SystemContext.ComPcID = "001 "
        ' Each ID is the code followed by spaces to a fixed width: 8 characters for ComMemberID, 4
        ' for ComPcID, 30 for the group and user IDs. String equality is exact, so a trimmed value
        ' would not match the padded one.
        SystemContext.LoginGroupID = "001                           "
        SystemContext.LoginGroupNM = "サンプル商会"
        SystemContext.LoginUserNM = "山田　花子"
        SystemContext.LoginUserID = "144                           "
        SystemContext.CommonCust = 1 '1に設定(002)
        SystemContext.CommonKiji = 1 '1に設定(002)

        ' The field starts at 0 anyway, so the mode is 0 whether or not initialization succeeded.
        m_startMode = 0
    End Sub

End Class
