' Stand-in for the outside center-interface library "CenterInterface": the tracking-information web service
' client, which answers from its own store of tracking events (stubs/TrackingEvents.txt, copied beside the
' program), and the fare calculator, which computes from a small rate table (stubs/UnchinRates.txt, likewise).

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
        ''' 追跡番号（argParam 先頭行の TrackingNo00）の配達状況を照会し、結果を argResult に 1 行入れる
        ''' （ResultCode "00"：あり、"01"：追跡情報なし、LastStatusCode、LastHandlingDate yyyyMMdd）。
        ''' </summary>
        ''' <returns>True：照会できた</returns>
        Public Function GetTrackingInformation(ByVal argParam As DataTable, ByVal argResult As DataTable, ByVal argReturnParam As Hashtable) As Boolean
            Dim number As String = CStr(argParam.Rows(0)("TrackingNo00")).Trim
            For Each name As String In {"ResultCode", "LastStatusCode", "LastHandlingDate"}
                If Not argResult.Columns.Contains(name) Then argResult.Columns.Add(name, GetType(String))
            Next
            '取扱日の最も新しい（同日なら後に記録された）出来事
            Dim last As String() = StoreFile.Read("TrackingEvents.txt").Where(Function(r) r(0) = number) _
                                   .OrderBy(Function(r) r(1), StringComparer.Ordinal).LastOrDefault()
            If last Is Nothing Then
                argResult.Rows.Add("01", String.Empty, String.Empty)
            Else
                argResult.Rows.Add("00", last(2), last(1))
            End If
            Return True
        End Function

    End Class

    ''' <summary>
    ''' 運賃計算（料金表 UnchinRates.txt から計算する）
    ''' </summary>
    Public Class UnchinCalculator

        ''' <summary>
        ''' ゆうパック運賃を計算する：基本運賃（サイズ区分・地帯）× 個数 ＋ 保冷加算 × 個数、代引なら代引手数料。
        ''' 地帯は差出の都道府県 JIS とお届け先 JIS の先頭 2 桁が同じなら 1、違えば 2。どちらかが無ければ計算できない。
        ''' </summary>
        Public Shared Function CalculateYuPackUnchin(ByVal argParam As YuPackUnchinParameter) As YuPackUnchinResult
            Dim todoke As String = If(argParam.todoke_jis_cd, String.Empty)
            If String.IsNullOrEmpty(argParam.sashidashi_ken_jis) OrElse todoke.Length < 2 Then Return New YuPackUnchinResult
            Dim basic As Decimal? = Rate("P", argParam.size_kbn, If(todoke.Substring(0, 2) = argParam.sashidashi_ken_jis, "1", "2"))
            If Not basic.HasValue Then Return New YuPackUnchinResult
            Dim kosu As Integer = Math.Max(1, argParam.yuso_kosu)
            Dim horei As Decimal = If(argParam.horei_sbt = "1", Rate("H", "-", "-").Value * kosu, 0D)
            Dim unchin As Decimal = basic.Value * kosu + horei
            Dim daibiki As Decimal = If(argParam.daibiki_sbt = "1", Rate("D", "-", "-").Value, 0D)
            Return New YuPackUnchinResult With {.Result = True, .Kihonryokin_amn = basic.Value * kosu, .Warimashi_amn = horei,
                .horei_amn = horei, .Yuubinsyokei_amn = unchin, .Unchin_amn = unchin, .Daibiki_hikikae_amn = daibiki,
                .Ryosyu_amn = unchin + daibiki, .unchinshohizei_amn = Math.Floor(unchin * 10 / 110)}
        End Function

        ''' <summary>運賃計算できないときの結果（Result = False、金額 0）を返す</summary>
        Public Shared Function CalculateUnchinNG(ByVal argParam As YuPackUnchinParameter) As IUnchinResult
            Return New YuPackUnchinResult
        End Function

        ''' <summary>
        ''' 郵便（ゆうパック以外）の運賃を計算する：基本料金（郵便種別と重量の上限、郵便種別 9 は厚さ種別）＋ 書留等の加算、
        ''' 代引なら代引手数料。閾値重量は当てはまった重量の上限。
        ''' </summary>
        Public Shared Function CalculateYubinUnchin(ByVal argParam As YubinUnchinParameter) As YubinUnchinResult
            Dim basic As Decimal? = Nothing
            Dim limit As Integer = 0
            If argParam.yubin_sbt = "9" Then
                basic = Rate("T", argParam.atsusa_sbt, "-")
            Else
                Dim row As String() = StoreFile.Read("UnchinRates.txt").Where(Function(r) r(0) = "M" AndAlso r(1) = argParam.yubin_sbt) _
                                      .OrderBy(Function(r) CInt(r(2))).FirstOrDefault(Function(r) CInt(r(2)) >= argParam.shohin_jyuryo_amn)
                If row IsNot Nothing Then
                    basic = CDec(row(3))
                    limit = CInt(row(2))
                End If
            End If
            Dim kakitome As Decimal? = If(String.IsNullOrEmpty(argParam.kakitome_security_sbt) OrElse argParam.kakitome_security_sbt = "0",
                                          0D, Rate("K", argParam.kakitome_security_sbt, "-"))
            If Not basic.HasValue OrElse Not kakitome.HasValue Then Return New YubinUnchinResult
            Dim unchin As Decimal = basic.Value + kakitome.Value
            Dim daibiki As Decimal = If(argParam.daibiki_sbt = "1", Rate("D", "-", "-").Value, 0D)
            Return New YubinUnchinResult With {.Result = True, .kihonryokin_amn = basic.Value, .kakitome_amn = kakitome.Value,
                .yuubinsyokei_amn = unchin, .unchin_amn = unchin, .daibiki_hikikae_amn = daibiki, .ryosyu_amn = unchin + daibiki,
                .sikichi_jyuryo_amn = limit}
        End Function

        ''' <summary>料金表の金額（無ければ Nothing）</summary>
        Private Shared Function Rate(ByVal argKind As String, ByVal argKey1 As String, ByVal argKey2 As String) As Decimal?
            Dim row As String() = StoreFile.Read("UnchinRates.txt").FirstOrDefault(Function(r) r(0) = argKind AndAlso r(1) = argKey1 AndAlso r(2) = argKey2)
            If row Is Nothing Then Return Nothing
            Return CDec(row(3))
        End Function

    End Class

    ''' <summary>
    ''' スタンドインのデータファイル（プログラムのフォルダにある TAB 区切りのテキスト。空行と # で始まる行は読まない）
    ''' </summary>
    Friend Module StoreFile

        Friend Function Read(ByVal argFileName As String) As List(Of String())
            Return IO.File.ReadAllLines(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, argFileName)) _
                   .Where(Function(l) l.Trim <> String.Empty AndAlso Not l.StartsWith("#")) _
                   .Select(Function(l) l.Split(ControlChars.Tab).Select(Function(f) f.Trim).ToArray()).ToList()
        End Function

    End Module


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
