' Stand-in for the outside center-interface library "CenterInterface" (fare calculator and the
' tracking-information web service client). Compile-level for now: the fare calculator answers
' Result = False until its rate table is added, and the tracking service answers False and leaves
' the result table empty until its store of tracking events is added (later issue).

Namespace CenterInterface

    ''' <summary>
    ''' 運賃計算結果の共通インターフェース
    ''' </summary>
    Public Interface IUnchinResult
        ''' <summary>True：計算できた</summary>
        Property Result As Boolean
    End Interface

    ''' <summary>
    ''' 追跡情報照会サービス
    ''' </summary>
    Public Class TrackingInformationService

        ''' <summary>
        ''' 追跡番号の配達状況を照会し、結果を argResult に入れる（追跡情報の保管先が未接続のため現在は False、結果なし）
        ''' </summary>
        Public Function GetTrackingInformation(ByVal argParam As DataTable, ByVal argResult As DataTable, ByVal argReturnParam As Hashtable) As Boolean
            Return False
        End Function

    End Class

    ''' <summary>
    ''' 運賃計算（料金表が未接続のため現在はすべて Result = False）
    ''' </summary>
    Public Class UnchinCalculator

        ''' <summary>ゆうパック運賃を計算する</summary>
        Public Shared Function CalculateYuPackUnchin(ByVal argParam As YuPackUnchinParameter) As YuPackUnchinResult
            Return New YuPackUnchinResult
        End Function

        ''' <summary>運賃計算できないときの結果（Result = False、金額 0）を返す</summary>
        Public Shared Function CalculateUnchinNG(ByVal argParam As YuPackUnchinParameter) As IUnchinResult
            Return New YuPackUnchinResult
        End Function

        ''' <summary>郵便（ゆうパック以外）の運賃を計算する</summary>
        Public Shared Function CalculateYubinUnchin(ByVal argParam As YubinUnchinParameter) As YubinUnchinResult
            Return New YubinUnchinResult
        End Function

    End Class

    ''' <summary>
    ''' ゆうパック運賃計算の条件
    ''' </summary>
    Public Class YuPackUnchinParameter
        Public Property hassou_ymd As String
        Public Property EntCod As String
        Public Property BEsCod As String
        Public Property Dep001Cod As String
        Public Property Dep002Cod As String
        Public Property sashidashi_ken_jis As String
        Public Property sashidashi_shiku_jis As String
        Public Property todoke_jis_cd As String
        Public Property kamotsushohin_cd As String
        Public Property motochaku_sbt As String
        Public Property oufuku_sbt As String
        Public Property daibiki_sbt As String
        Public Property tudodai_sbt As String
        Public Property horei_sbt As String
        Public Property kukoriyo_kbn As String
        Public Property leisure_kbn As String
        Public Property kakitome_security_sbt As String
        Public Property honnin_sbt As String
        Public Property over_25kg_kbn As String
        Public Property size_kbn As String
        Public Property sashidashi_kbn As String
        Public Property yupack_oufukuwari_kbn As String
        Public Property yupack_suryowari_kbn As String
        Public Property yupack_fukusuwari_kbn As String
        Public Property yupack_doitsuwari_kbn As String
        Public Property yupack_seisakuwari_kbn As String
        Public Property yuso_kosu As Integer
        Public Property daibiki_shinadai_kingaku As Integer
        Public Property daibiki_shinashohizei_kingaku As Integer
    End Class

    ''' <summary>
    ''' ゆうパック運賃計算の結果
    ''' </summary>
    Public Class YuPackUnchinResult
        Implements IUnchinResult
        Public Property Result As Boolean Implements IUnchinResult.Result
        Public Property Unchin_amn As Decimal
        Public Property fukurounchin_amn As Decimal
        Public Property Kihonryokin_amn As Decimal
        Public Property Warimashi_amn As Decimal
        Public Property horei_amn As Decimal
        Public Property Waribiki_amn As Decimal
        Public Property Yuubinsyokei_amn As Decimal
        Public Property Daibiki_hikikae_amn As Decimal
        Public Property chosei_amn As Decimal
        Public Property Sonota_amn As Decimal
        Public Property unchinshohizei_amn As Decimal
        Public Property Ryosyu_amn As Decimal
    End Class

    ''' <summary>
    ''' 郵便運賃計算の条件
    ''' </summary>
    Public Class YubinUnchinParameter
        Public Property hassou_ymd As String
        Public Property com_member_id As String
        Public Property com_pc_id As String
        Public Property login_group_id As String
        Public Property login_user_id As String
        Public Property yubin_sbt As String
        Public Property yumail_spsiyo_kbn As String
        Public Property kakitome_security_sbt As String
        Public Property haitatsushitei_sbt As String
        Public Property daibiki_sbt As String
        Public Property haiten_area As String
        Public Property haitatsushitei_yobi_sbt As String
        Public Property jigyoshoshishobako_kbn As String
        Public Property atsusa_sbt As String
        Public Property teikeigaikikakugai_flg As String
        Public Property songaiyosyo_amn As Integer
        Public Property shohin_jyuryo_amn As Integer
        Public Property daibiki_shinadai_kingaku As Integer
    End Class

    ''' <summary>
    ''' 郵便運賃計算の結果
    ''' </summary>
    Public Class YubinUnchinResult
        Implements IUnchinResult
        Public Property Result As Boolean Implements IUnchinResult.Result
        Public Property daibiki_hikikae_amn As Decimal
        Public Property kakitome_amn As Decimal
        Public Property kihonryokin_amn As Decimal
        Public Property ryosyu_amn As Decimal
        Public Property sokutatsushitei_amn As Decimal
        Public Property sonota_amn As Decimal
        Public Property unchin_amn As Decimal
        Public Property waribiki_amn As Decimal
        Public Property warimashi_amn As Decimal
        Public Property yuubinsyokei_amn As Decimal
        Public Property sikichi_jyuryo_amn As Decimal
    End Class

End Namespace
