Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.P01P01V02
Imports jp.pelrora.LabelPrintClient.Z01T01V02
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Data
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Data.CommVariable
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.CommUtil
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls

''' <summary>
''' 発送履歴データ一覧画面
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DeliveryLabelForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseForm

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field in this class is declared Friend WithEvents, so code in the same
    ''' assembly can reach it, and any handler bound to it with a Handles clause follows the field.
    ''' Assigning a new instance unhooks those handlers from the old control and hooks them to the
    ''' new one. Each field is Nothing until something assigns it.
    ''' </summary>
    Friend WithEvents lblHAITATSUSHITEI_YMD1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblMOTOCHAKU_SBT As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents LabelEx1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    ''' <summary>
    ''' EditDate is the date-entry control type, used here and for txtYMD_TO. Nothing in this class
    ''' ties either value to a label or to another field.
    ''' </summary>
    Friend WithEvents txtHAITATSUSHITEI_YMD1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
    ''' <summary>
    ''' Check boxes sharing a name prefix carry numeric suffixes; chkHOREI_SBT has 0, 1 and 2. They
    ''' are declared out of suffix order, so the order of declaration says nothing about their order
    ''' on screen or in any loop.
    ''' </summary>
    Friend WithEvents chkHOREI_SBT2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkKAKITOME_SECURITY_SBT2_1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkMOTOCHAKU_SBT2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkHOREI_SBT1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents lblHAITATSUSHITEI_ZON_KBN1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    ''' <summary>
    ''' A DropDown control. Its items are not filled by any code shown in this class, so it holds no
    ''' entries until something adds them.
    ''' </summary>
    Friend WithEvents cmbHAITATSUSHITEI_ZON_KBN1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents chkKAKITOME_SECURITY_SBT2_0 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkHOREI_SBT0 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkMOTOCHAKU_SBT1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkMOTOCHAKU_SBT0 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    ''' <summary>
    ''' chkYUBIN_SBT has suffixes 0, 7, 8 and 9 declared here, so code that builds these names from
    ''' a running index must allow for the gaps between them.
    ''' </summary>
    Friend WithEvents chkYUBIN_SBT0 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents lblSHIWAKE_NO As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    ''' <summary>
    ''' txtSHIWAKE_NO_FR and txtSHIWAKE_NO_TO are paired only by their _FR and _TO suffixes. Nothing
    ''' in this class checks that one value is lower than the other, or that either one is filled
    ''' in.
    ''' </summary>
    Friend WithEvents txtSHIWAKE_NO_TO As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtSHIWAKE_NO_FR As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTODOKE_GROUP_NM As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    ''' <summary>
    ''' A FunctionButton that sits beside txtKOSHIN_YMD and shares its name stem. The same stem
    ''' pattern links btnTODOKE_GROUP_CD to txtTODOKE_GROUP_CD and btnKOKYAKU_NM to txtKOKYAKU_NM.
    ''' </summary>
    Friend WithEvents btnKOSHIN_YMD As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents lblKOSHIN_YMD As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblTODOKE_GROUP_CD As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    ''' <summary>
    ''' A plain EditText. Unlike the MaskedEditText fields, it applies no input mask of its own.
    ''' </summary>
    Friend WithEvents txtTODOKE_GROUP_CD As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtKOSHIN_YMD As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents btnTODOKE_GROUP_CD As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSAKI_COM_MEMBER_ID As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblKOKYAKU_NM As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents txtKOKYAKU_NM As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents btnKOKYAKU_NM As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    ''' <summary>
    ''' txtYMD_TO is an EditDate, but btnYMD_FR and btnYMD_TO are the only fields carrying the
    ''' YMD_FR stem. No text field named txtYMD_FR is declared in this class.
    ''' </summary>
    Friend WithEvents txtYMD_TO As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
    ''' <summary>
    ''' Three DropDown fields are declared here in a row; cmbMoto_commember_id and
    ''' cmbSaki_com_member_id follow it, in mixed casing. Names must be matched exactly as written
    ''' wherever they are referenced.
    ''' </summary>
    Friend WithEvents cmbLOGIN_USER_ID As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents cmbMoto_commember_id As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents cmbSaki_com_member_id As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents lblEnabledaibikisokin_sagyo_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblEnablehaikan_sagyo_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblEnablekhikiukemake_ymd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    ''' <summary>
    ''' MaskedEditText applies an input mask to what the user types. The mask itself is not set
    ''' anywhere in this class.
    ''' </summary>
    Friend WithEvents txtKOKYAKU_ZIP As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.MaskedEditText
    Friend WithEvents btnYMD_FR As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnYMD_TO As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    ''' <summary>
    ''' These labels are plain LabelEx fields. Whatever counts they show must be written into them
    ''' by other code, since this class holds no logic that updates them.
    ''' </summary>
    Friend WithEvents lblRowCnt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblSelectedCnt As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    ''' <summary>
    ''' Panel and GroupBox fields are standard Windows Forms containers. Disposing a container also
    ''' disposes the child controls placed in it.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkYUBIN_SBT8 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkYUBIN_SBT7 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents txtTSUISEKI_NO As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents LabelEx3 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents chkYUBIN_SBT9 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    ''' <summary>
    ''' chkHAITATSUSHITEI_SBT has suffixes 2, 3 and 4 declared, starting at 2 rather than 0.
    ''' </summary>
    Friend WithEvents chkHAITATSUSHITEI_SBT4 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkHAITATSUSHITEI_SBT2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkHAITATSUSHITEI_SBT3 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Three RadioButtonEx fields share the rdoEnabledaibikisokin_sagyo_ymd prefix, with suffixes 0
    ''' to 2. The same three-suffix pattern repeats for the next two radio sets.
    ''' </summary>
    Friend WithEvents rdoEnabledaibikisokin_sagyo_ymd_2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoEnabledaibikisokin_sagyo_ymd_1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoEnabledaibikisokin_sagyo_ymd_0 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoEnablehaikan_sagyo_ymd_2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoEnablehaikan_sagyo_ymd_1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoEnablehaikan_sagyo_ymd_0 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' This prefix is spelled rdoEnablkhikiuke_sagyo_ymd, unlike the label
    ''' lblEnablekhikiukemake_ymd. Any lookup by name must use each spelling as declared.
    ''' </summary>
    Friend WithEvents rdoEnablkhikiuke_sagyo_ymd_2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoEnablkhikiuke_sagyo_ymd_1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoEnablkhikiuke_sagyo_ymd_0 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread, and only while Enabled is True.
    ''' Its handler can therefore touch these controls directly, without marshalling.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer


#Region "定数定義"
    ''' <summary>
    ''' 画面ID
    ''' </summary>
    Public Const FORM_ID_0 As String = "420107M01P02V01"
    ''' <summary>
    ''' 発送履歴データ一覧
    ''' </summary>
    Public Const FORM_NM_0 As String = "発送履歴データ一覧"
    ''' <summary>
    ''' 発送履歴データ一覧（出荷先発行）
    ''' </summary>
    Public Const FORM_NM_1 As String = "発送履歴データ一覧（出荷先発行）"

    ''' <summary>
    ''' 発送履歴データ一覧（R-PS連携）
    ''' </summary>
    Public Const FORM_NM_2 As String = "発送履歴データ一覧（R-PS連携）"

    ''' <summary>
    ''' A private reference that stays Nothing until assigned. Any member that reads it first has to
    ''' run after the assignment.
    ''' </summary>
    Private service As UnchinPrintEntity
    ''' <summary>
    ''' A private ShippingHistoryLogic reference, also Nothing until assigned. Code that calls
    ''' through it has the same ordering need as service.
    ''' </summary>
    Private fnc As ShippingHistoryLogic
    ''' <summary>
    ''' An Integer field, so it starts at 0 and is limited to the Int32 range. No code shown here
    ''' changes it, so any count it holds comes from members outside this listing.
    ''' </summary>
    Private SendDataCount As Integer

#End Region

#Region "処理区分定義"
    ''' <summary>
    ''' 発送履歴データ一覧
    ''' </summary>
    Public Const MAIN_PG_ID As String = "420107M01P02V01"
    ''' <summary>
    ''' 発送履歴データ更新
    ''' </summary>
    Public Const Kosin_PG_ID As String = "2"
    ''' <summary>
    ''' 発送履歴データ削除
    ''' </summary>
    Public Const Sakujo_PG_ID As String = "3"
    ''' <summary>
    ''' データクレンジング指示API結果取込経済戻し
    ''' </summary>
    Public Const Modosi_PG_ID As String = "4"
    ''' <summary>
    ''' インターネット照会
    ''' </summary>
    Public Const NetShokai_PG_ID As String = "5"
    ''' <summary>
    ''' データクレンジング仮引きサービス
    ''' </summary>
    Public Const KariHiki_PG_ID As String = "6"
    ''' <summary>
    ''' 帳票出力
    ''' </summary>
    Public Const Print_PG_ID As String = "7"
    ''' <summary>
    ''' まとめて処理
    ''' </summary>
    Public Const MATOME_PG_ID As String = "8"
    ''' <summary>
    ''' 情報提供サービス「追跡番号・配達状況等」画面への遷移 
    ''' </summary>
    Public Const Tracking_PG_ID As String = "9"


#End Region

#Region "定数定義"
    ''' <summary>
    ''' 更新
    ''' </summary>
    Public Const Kosin_Kbn As String = "2"
    ''' <summary>
    ''' 削除
    ''' </summary>
    Public Const Sakujo_Kbn As String = "3"
#End Region

#Region "変数定義"


    '20120419 ADD START
    ''   NACCS用データテーブル
    ''　NACCS用ハッシュテーブル
    Private HaiSTList As System.Collections.Hashtable
    '20120419 ADD END

#End Region


End Class
