' Builds lookup dictionaries from code-list tables read through T070CodMst, and copies one row of
' the form's grid into a new single-row DataTable. Each dictionary maps a trimmed code_no to a
' display text column. The two-list variants merge two code lists, and an entry from the first
' list is kept when both lists have the same code_no. The grid copy depends on the form passed to
' the constructor, and on InitDataTable, which defines the columns GetGridData fills. The
' dictionary methods never touch the form, so only GetGridData needs that form.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Constant.MessageConst
Imports jp.pelrora.LabelPrintClient.Z02I01V01.Util
Imports jp.pelrora.LabelPrintClient.l01P01V01
Imports System.Data.OleDb


''' <summary>
''' Keeps the form it was built with as its only state. GetGridData is the only method that reads
''' that form. The dictionary builders query T070CodMst on every call and keep nothing between
''' calls, so a second call reads the code list again and returns a new dictionary.
''' </summary>
Public Class ShippingHistoryLogic

#Region "メンバー変数"
    ''' <summary>
    ''' Set once by the constructor and never reassigned. GetGridData reads its frgGrid, so a
    ''' Nothing form passed in would only fail when GetGridData runs, not at construction.
    ''' </summary>
    Private m_form As DeliveryLabelForm 'フォーム
#End Region

#Region "Functionコメント"
    ''' <summary>
    ''' キーが数値ID（コードマスタ）
    ''' </summary>
    ''' <param name="codeNM">返す値の編集にかかる項目とは異なった項目を利用</param>
    ''' <returns>コードハッシュ</returns>
    ''' <remarks>
    ''' コードハッシュを作成するメソッド
    '''　キーが数値ID（コードマスタ）
    ''' </remarks>
#End Region
    ''' <summary>
    ''' Turns one code list into a dictionary. The key is code_no with surrounding spaces removed,
    ''' and the value is code_ryaku_nm. Both are read through Core.ReplaceNullValueAsString with
    ''' String.Empty as the fallback. Keys must be unique after trimming, because Dictionary.Add
    ''' throws ArgumentException on a repeated key. For example, rows " 1" and "1 " both become key
    ''' "1", and the second row makes the call fail.
    ''' </summary>
    Public Function GetComboHash(ByVal codeNM As String) As Dictionary(Of String, String)
        Dim dataTbl As DataTable
        ' Reads the rows for codeNM with GetCodeList. Whatever filtering or ordering that call
        ' applies carries straight into the dictionary, because no rows are skipped or reordered
        ' here.
        dataTbl = T070CodMst.GetCodeList(codeNM)
        ' A new dictionary is made on each call, so the caller owns the result and can change it
        ' without affecting later calls.
        Dim codeHash As New Dictionary(Of String, String)

        ' The range 0 To Rows.Count - 1 is empty when the table has no rows, so the loop is
        ' skipped and the method returns an empty dictionary instead of failing.
        For Index As Integer = 0 To dataTbl.Rows.Count - 1
            '値（キー）、表示用文字列のセット　キーは数値ID（コードマスタ）
            codeHash.Add(Core.ReplaceNullValueAsString(dataTbl.Rows(Index).Item("code_no"), String.Empty).Trim(), _
                         Core.ReplaceNullValueAsString(dataTbl.Rows(Index).Item("code_ryaku_nm"), String.Empty))
        Next

        ' Only the key is trimmed; the display text keeps any spaces it had. A row with code_no
        ' "02 " and code_ryaku_nm "Std " gives the entry "02" → "Std ".
        Return codeHash
    End Function

#Region "Functionコメント"
    ''' <summary>
    ''' キーが文字列ID（コードマスタ）
    ''' </summary>
    ''' <param name="codeNM">返す値の編集にかかる項目とは異なった項目を利用</param>
    ''' <returns>コードハッシュ</returns>
    ''' <remarks>
    ''' コードハッシュを作成するメソッド
    '''　キーが文字列ID（コードマスタ）
    ''' </remarks>
#End Region
    ''' <summary>
    ''' Builds the same keys as GetComboHash from the same GetCodeList rows. The value comes from
    ''' code_nm instead of code_ryaku_nm, so the two methods differ only in which text a caller
    ''' shows. The same rule holds here: two rows whose code_no match after trimming make Add throw.
    ''' </summary>
    Public Function GetComboHash_CodeNm(ByVal codeNM As String) As Dictionary(Of String, String)
        Dim dataTbl As DataTable
        ' Uses the same query as GetComboHash, so both methods see the same set of rows for a
        ' given codeNM.
        dataTbl = T070CodMst.GetCodeList(codeNM)
        Dim codeHash As New Dictionary(Of String, String)

        ' Zero rows give an empty dictionary, as in GetComboHash.
        For Index As Integer = 0 To dataTbl.Rows.Count - 1
            '値（キー）、表示用文字列のセット
            codeHash.Add(Core.ReplaceNullValueAsString(dataTbl.Rows(Index).Item("code_no"), String.Empty).Trim(), _
                         Core.ReplaceNullValueAsString(dataTbl.Rows(Index).Item("code_nm"), String.Empty))
        Next

        ' Each value is code_nm with null replaced through the String.Empty fallback and left
        ' untrimmed; each key is trimmed code_no.
        Return codeHash
    End Function

#Region "コードハッシュ"
    ''' <summary>
    ''' 2コード合算
    ''' </summary>
    ''' <param name="codeNM_1">コード１</param>
    ''' <param name="codeNM_2">コード２</param>
    ''' <returns>コードハッシュ</returns>
    ''' <remarks>
    ''' コードハッシュを作成するメソッド
    ''' </remarks>
#End Region
    ''' <summary>
    ''' Merges two code lists into one dictionary whose values are code_ryaku_nm. Every row of the
    ''' first list is added. A row of the second list is added only if its trimmed code_no is not
    ''' already present. Example: list one {"1":"A"} and list two {"1":"X","2":"B"} give
    ''' {"1":"A","2":"B"}. Swapping the arguments would give {"1":"X","2":"B"}, so argument order
    ''' decides which text wins.
    ''' </summary>
    Public Function GetComboHashFromTwoCodes(ByVal codeNM_1 As String, ByVal codeNM_2 As String) As Dictionary(Of String, String)
        Dim codeHash As New Dictionary(Of String, String)
        Dim dataTbl As DataTable


        dataTbl = New DataTable
        ' The first list is added with no key check, so a code_no that appears twice in this list,
        ' after trimming, makes Add throw. That happens before the second list is read.
        dataTbl = T070CodMst.GetCodeList(codeNM_1)
        ' If the first list has no rows, the result holds exactly the second list's entries, each
        ' one added once.
        For Index As Integer = 0 To dataTbl.Rows.Count - 1
            '値（キー）、表示用文字列のセット
            codeHash.Add(Core.ReplaceNullValueAsString(dataTbl.Rows(Index).Item("code_no"), String.Empty).Trim(), _
                         Core.ReplaceNullValueAsString(dataTbl.Rows(Index).Item("code_ryaku_nm"), String.Empty))
        Next

        dataTbl = New DataTable
        ' The second table replaces the first in dataTbl. The first list's rows are already copied
        ' into codeHash, so nothing from them is lost.
        dataTbl = T070CodMst.GetCodeList(codeNM_2)
        For Index As Integer = 0 To dataTbl.Rows.Count - 1

            ' The key is built the same way as in the Add below, with the same fallback and Trim.
            ' This makes the check and the insert agree. A key checked untrimmed would miss " 1"
            ' against "1", and Add would then throw.
            If codeHash.ContainsKey(Core.ReplaceNullValueAsString(dataTbl.Rows(Index).Item("code_no"), String.Empty).Trim()) = False Then
                ' This also covers repeats inside the second list: its first occurrence is added,
                ' and a later row with the same trimmed code_no finds the key and is skipped.
                codeHash.Add(Core.ReplaceNullValueAsString(dataTbl.Rows(Index).Item("code_no"), String.Empty).Trim(), _
                             Core.ReplaceNullValueAsString(dataTbl.Rows(Index).Item("code_ryaku_nm"), String.Empty))
            End If

        Next

        ' The result holds each distinct trimmed code_no from both lists once. The text comes from
        ' the first list wherever both lists have the code.
        Return codeHash
    End Function

#Region "コードハッシュ"
    ''' <summary>
    ''' 2コード合算
    ''' </summary>
    ''' <param name="codeNM_1">コード１</param>
    ''' <param name="codeNM_2">コード２</param>
    ''' <returns>コードハッシュ</returns>
    ''' <remarks>
    ''' コードハッシュを作成するメソッド
    ''' </remarks>
#End Region
    ''' <summary>
    ''' Same merge as GetComboHashFromTwoCodes, with the first list again winning on a shared
    ''' code_no. The difference is that both lists include codes no longer in use.
    ''' </summary>
    Public Function GetComboHashFromTwoCodesAll(ByVal codeNM_1 As String, ByVal codeNM_2 As String) As Dictionary(Of String, String)
        ' A new dictionary on each call, as in GetComboHashFromTwoCodes. Keys are trimmed code_no
        ' and values are code_ryaku_nm from both lists.
        Dim codeHash As New Dictionary(Of String, String)
        Dim dataTbl As DataTable

        dataTbl = New DataTable
        ' Both lists are read through GetCodeListAll, so codes no longer in use still appear.
        dataTbl = T070CodMst.GetCodeListAll(codeNM_1)
        ' As with the other merge, this first pass adds without checking, so a repeated trimmed
        ' code_no within the first list throws ArgumentException.
        For Index As Integer = 0 To dataTbl.Rows.Count - 1
            '値（キー）、表示用文字列のセット
            codeHash.Add(Core.ReplaceNullValueAsString(dataTbl.Rows(Index).Item("code_no"), String.Empty).Trim(), _
                         Core.ReplaceNullValueAsString(dataTbl.Rows(Index).Item("code_ryaku_nm"), String.Empty))
        Next

        ' The second list's rows take over dataTbl only after the first pass has finished, so the
        ' first list's entries are fixed before any second-list row is considered.
        dataTbl = New DataTable
        dataTbl = T070CodMst.GetCodeListAll(codeNM_2)
        For Index As Integer = 0 To dataTbl.Rows.Count - 1

            ' A second-list row whose code was already added, by either list, is skipped. For
            ' example, "3" in both lists keeps the first list's text, and a second "4" inside list
            ' two keeps the first "4".
            If codeHash.ContainsKey(Core.ReplaceNullValueAsString(dataTbl.Rows(Index).Item("code_no"), String.Empty).Trim()) = False Then
                codeHash.Add(Core.ReplaceNullValueAsString(dataTbl.Rows(Index).Item("code_no"), String.Empty).Trim(), _
                             Core.ReplaceNullValueAsString(dataTbl.Rows(Index).Item("code_ryaku_nm"), String.Empty))
            End If

        Next

        ' Returns the merged dictionary. A caller that needs both lists' texts for a shared code
        ' cannot get them here, because only one value per key is kept.
        Return codeHash
    End Function


#Region "Functionコメント"
    ''' <summary>
    ''' キーが数値ID（コードマスタ）
    ''' </summary>
    ''' <param name="codeNM">返す値の編集にかかる項目とは異なった項目を利用</param>
    ''' <returns>コードハッシュ</returns>
    ''' <remarks>
    ''' コードハッシュを作成するメソッド
    '''　キーが数値ID（コードマスタ）
    ''' </remarks>
#End Region
    ''' <summary>
    ''' Builds a dictionary from GetCodeListSort rows with code_nm as the value. It can first add a
    ''' blank entry whose key is String.Empty and whose text is SpaceString. Example: hasSpace True,
    ''' SpaceString "(none)", and rows "10"→"Ten", "20"→"Twenty" give "" → "(none)", "10" → "Ten",
    ''' "20" → "Twenty". When hasSpace is False, SpaceString is never read.
    ''' </summary>
    Public Function GetComboHashSorted(ByVal codeNM As String, hasSpace As Boolean, SpaceString As String) As Dictionary(Of String, String)
        Dim dataTbl As DataTable
        ' The rows are taken in the order GetCodeListSort returns them and added one by one in
        ' that order; this method applies no sorting of its own.
        dataTbl = T070CodMst.GetCodeListSort(codeNM)
        Dim codeHash As New Dictionary(Of String, String)

        ' Adding the blank entry before the loop reserves the empty key. A row whose code_no is
        ' null or only spaces becomes "" after the fallback and Trim. When hasSpace is True, such
        ' a row collides with the blank entry and Add throws ArgumentException.
        If hasSpace Then
            codeHash.Add(String.Empty, SpaceString)
        End If

        ' Without the blank entry, zero rows give an empty dictionary; with it, zero rows give a
        ' single entry.
        For Index As Integer = 0 To dataTbl.Rows.Count - 1
            '値（キー）、表示用文字列のセット　キーは数値ID（コードマスタ）
            codeHash.Add(Core.ReplaceNullValueAsString(dataTbl.Rows(Index).Item("code_no"), String.Empty).Trim(), _
                         Core.ReplaceNullValueAsString(dataTbl.Rows(Index).Item("code_nm"), String.Empty))
        Next

        ' Keys are trimmed code_no plus the optional empty key; values are code_nm or SpaceString.
        Return codeHash
    End Function


#Region "Functionコメント"
    ''' <summary>
    ''' データテーブルの初期化
    ''' </summary>
#End Region
    ''' <summary>
    ''' Creates an empty table with 248 columns for GetGridData to fill. Each column is added by
    ''' name only, so each one has the DataColumn default type String. This is why GetGridData can
    ''' store text in every column. A name that is repeated in this list would make Columns.Add
    ''' throw DuplicateNameException.
    ''' </summary>
    Private Function InitDataTable() As DataTable
        Dim dt As New DataTable

        ' The names here are the keys GetGridData uses for both the target column and the grid
        ' cell. Renaming a column here without renaming it there makes the row assignment fail
        ' with ArgumentException, because no column by that name exists.
        dt.Columns.Add("syuyaku_kanri_no")
        dt.Columns.Add("moto_commember_id")
        dt.Columns.Add("moto_pc_id")
        dt.Columns.Add("moto_login_group_id")
        dt.Columns.Add("moto_login_user_id")
        dt.Columns.Add("moto_login_group_nm")
        dt.Columns.Add("moto_login_user_nm")
        dt.Columns.Add("moto_zip")
        dt.Columns.Add("moto_tel")
        dt.Columns.Add("moto_jis")
        dt.Columns.Add("moto_adr_banchi")
        dt.Columns.Add("moto_adr_gou")
        dt.Columns.Add("moto_adr_biru")
        dt.Columns.Add("todoke_group_cd")
        dt.Columns.Add("syori_no")
        dt.Columns.Add("okyakusama_kanri_no")
        dt.Columns.Add("tsuiseki_no")
        dt.Columns.Add("daihyo_tsuiseki_no")
        dt.Columns.Add("uketsuke_ymd")
        dt.Columns.Add("haisoyoteidd_ymd")
        dt.Columns.Add("haisoyoteitime_kbn")
        dt.Columns.Add("hassou_ymd")
        dt.Columns.Add("syukka_kigen_ymd")
        dt.Columns.Add("tochaku_kigen_ymd")
        dt.Columns.Add("yubin_sbt")
        dt.Columns.Add("horei_sbt")
        dt.Columns.Add("motochaku_sbt")
        dt.Columns.Add("daibiki_sbt")
        dt.Columns.Add("kakitome_security_sbt")
        dt.Columns.Add("print_no")
        dt.Columns.Add("todoke_kokyaku_key_cd")
        dt.Columns.Add("todoke_kokyaku_zip")
        dt.Columns.Add("todoke_kokyaku_adr1")
        dt.Columns.Add("todoke_kokyaku_adr2")
        dt.Columns.Add("todoke_kokyaku_adr3")
        dt.Columns.Add("todoke_kokyaku1_nm")
        dt.Columns.Add("todoke_kokyaku2_nm")
        dt.Columns.Add("todoke_kokyakukana1_kn")
        dt.Columns.Add("todoke_kokyakukana2_kn")
        dt.Columns.Add("todoke_keisho_kbn")
        dt.Columns.Add("todoke_kokyaku_tel")
        dt.Columns.Add("todoke_mail1_adr")
        dt.Columns.Add("todoke_mail1_sbt")
        dt.Columns.Add("todoke_mail2_adr")
        dt.Columns.Add("todoke_mail2_sbt")
        dt.Columns.Add("todoke_kyokudome_kbn")
        dt.Columns.Add("todoke_kyokudome_zip")
        dt.Columns.Add("todoke_haitatsumail_kbn")
        dt.Columns.Add("todoke_saihaitatsumail_kbn")
        dt.Columns.Add("todoke_kokyaku_jis")
        dt.Columns.Add("todoke_customerbar_cd")
        dt.Columns.Add("goirai_kokyaku_key_cd")
        dt.Columns.Add("goirai_riyo_doitsu_kbn")
        dt.Columns.Add("goirai_kokyaku_zip")
        dt.Columns.Add("goirai_kokyaku_adr1")
        dt.Columns.Add("goirai_kokyaku_adr2")
        dt.Columns.Add("goirai_kokyaku_adr3")
        dt.Columns.Add("goirai_kokyaku1_nm")
        dt.Columns.Add("goirai_kokyaku2_nm")
        dt.Columns.Add("goirai_kokyakukana1_kn")
        dt.Columns.Add("goirai_kokyakukana2_kn")
        dt.Columns.Add("goirai_keisho_kbn")
        dt.Columns.Add("goirai_kokyaku_tel")
        dt.Columns.Add("goirai_mail1_adr")
        dt.Columns.Add("goirai_mail1_sbt")
        dt.Columns.Add("goirai_mail2_adr")
        dt.Columns.Add("goirai_mail2_sbt")
        dt.Columns.Add("goirai_niokurishiji_kbn")
        dt.Columns.Add("goirai_todokemail_kbn")
        dt.Columns.Add("goirai_todokehagaki_kbn")
        dt.Columns.Add("goirai_kokyaku_jis")
        dt.Columns.Add("goirai_customerbar_cd")
        dt.Columns.Add("goirai_mailriyo_kbn")
        ' The syuka_ group; each name here is read from the grid as-is, with no mapping between
        ' grid and table names.
        dt.Columns.Add("syuka_iraisaki_tensho_cd")
        dt.Columns.Add("syuka_kokyaku_zip")
        dt.Columns.Add("syuka_kokyaku_adr1")
        dt.Columns.Add("syuka_kokyaku_adr2")
        dt.Columns.Add("syuka_kokyaku_adr3")
        dt.Columns.Add("syuka_kokyaku1_nm")
        dt.Columns.Add("syuka_kokyaku2_nm")
        dt.Columns.Add("syuka_kokyakukana1_kn")
        dt.Columns.Add("syuka_kokyakukana2_kn")
        dt.Columns.Add("syuka_keisho_kbn")
        dt.Columns.Add("syuka_kokyaku_tel")
        dt.Columns.Add("syuka_kokyaku_jis")
        dt.Columns.Add("jyuchu_no")
        dt.Columns.Add("waremono_kbn")
        dt.Columns.Add("namamono_kbn")
        dt.Columns.Add("binrui_kbn")
        dt.Columns.Add("sakasama_ng_kbn")
        dt.Columns.Add("shitadumi_ng_kbn")
        dt.Columns.Add("size_kbn")
        ' Weight, count and amount columns such as this one are also String columns. A caller that
        ' needs numbers must convert the text itself, since the table neither checks nor converts
        ' numeric values.
        dt.Columns.Add("shohin_jyuryo_amn")
        dt.Columns.Add("shikii_jyuryo")
        dt.Columns.Add("over_25kg_kbn")
        dt.Columns.Add("nimotsu_amn")
        dt.Columns.Add("songaiyosyo_amn")
        dt.Columns.Add("haitatsushitei_sbt")
        dt.Columns.Add("haitatsushitei_ymd")
        dt.Columns.Add("haitatsushitei_yobi_sbt")
        dt.Columns.Add("haitatsushitei_zon_kbn")
        dt.Columns.Add("sashidashi_kbn")
        dt.Columns.Add("yupack_oufukuwari_kbn")
        dt.Columns.Add("yupack_suryowari_kbn")
        dt.Columns.Add("yupack_fukusuwari_kbn")
        dt.Columns.Add("yupack_doitsuwari_kbn")
        dt.Columns.Add("yupack_seisakuwari_kbn")
        dt.Columns.Add("setshohin_cd")
        dt.Columns.Add("setshohin_kbn")
        dt.Columns.Add("sou_kosu")
        dt.Columns.Add("yuso_kosu")
        dt.Columns.Add("kiji1_nm")
        dt.Columns.Add("kiji2_nm")
        dt.Columns.Add("free_biko01")
        dt.Columns.Add("free_biko02")
        dt.Columns.Add("free_biko03")
        dt.Columns.Add("free_biko04")
        dt.Columns.Add("free_biko05")
        dt.Columns.Add("free_biko06")
        dt.Columns.Add("free_biko07")
        dt.Columns.Add("free_biko08")
        dt.Columns.Add("free_biko09")
        dt.Columns.Add("free_biko10")
        dt.Columns.Add("kukoriyo_kbn")
        dt.Columns.Add("kokusya_nm")
        dt.Columns.Add("riyobin_nm")
        dt.Columns.Add("leisure_kbn")
        dt.Columns.Add("play_ymd")
        dt.Columns.Add("play_hh")
        dt.Columns.Add("club_honsu")
        dt.Columns.Add("fukurosyuka_ymd")
        dt.Columns.Add("okurijyo_place_kbn")
        ' The saki_ columns; adding a column here without a matching assignment in GetGridData
        ' leaves that field DBNull in the returned row.
        dt.Columns.Add("saki_com_member_id")
        dt.Columns.Add("saki_com_pc_id")
        dt.Columns.Add("saki_login_group_id")
        dt.Columns.Add("saki_login_user_id")
        dt.Columns.Add("saki_login_group_nm")
        dt.Columns.Add("saki_login_user_nm")
        dt.Columns.Add("saki_zip")
        dt.Columns.Add("saki_tel")
        dt.Columns.Add("saki_jis")
        dt.Columns.Add("saki_adr_banchi")
        dt.Columns.Add("saki_adr_gou")
        dt.Columns.Add("saki_adr_biru")
        dt.Columns.Add("saki_okuri_inf_kbn")
        dt.Columns.Add("saki_okuri_inf_mail_adr")
        dt.Columns.Add("shiten_renkei_kbn")
        dt.Columns.Add("daibiki_shinadai_kingaku")
        dt.Columns.Add("daibiki_shinashohizei_kingaku")
        dt.Columns.Add("daibiki_shinakazei_kingaku")
        dt.Columns.Add("daibiki_shinainshizei_kingaku")
        dt.Columns.Add("daibiki_shinasokin_amn")
        dt.Columns.Add("daibiki_shinasokin_kingaku")
        dt.Columns.Add("daibiki_sokin_kbn")
        dt.Columns.Add("unchin_amn")
        dt.Columns.Add("fukurounchin_amn")
        dt.Columns.Add("kihonryokin_amn")
        dt.Columns.Add("warimashi_amn")
        dt.Columns.Add("sokutatsushitei_amn")
        dt.Columns.Add("horei_amn")
        dt.Columns.Add("waribiki_amn")
        dt.Columns.Add("yuubinsyokei_amn")
        dt.Columns.Add("kakitome_amn")
        dt.Columns.Add("shizai_amn")
        dt.Columns.Add("daibiki_hikikae_amn")
        dt.Columns.Add("chosei_amn")
        dt.Columns.Add("sonota_amn")
        dt.Columns.Add("unchinshohizei_amn")
        dt.Columns.Add("ryosyu_amn")
        dt.Columns.Add("tomeoki_kikan")
        dt.Columns.Add("zip_error_kbn")
        dt.Columns.Add("comgyoshu_kbn")
        dt.Columns.Add("kamotsushohin_cd")
        dt.Columns.Add("tokushuyuso_kbn")
        dt.Columns.Add("shiwake_no")
        dt.Columns.Add("haiten_cd")
        dt.Columns.Add("chakuunchin_cd")
        dt.Columns.Add("shiharai_kbn")
        dt.Columns.Add("tokuryokin_sbt")
        dt.Columns.Add("ryokin_taikei_kbn")
        dt.Columns.Add("ryokin_sizeorjyuryo")
        dt.Columns.Add("ryokin_calc_kbn")
        dt.Columns.Add("ryokin_calc_error_kbn")
        dt.Columns.Add("shohizei_bear_kbn")
        dt.Columns.Add("shohizei_calc_kbn")
        dt.Columns.Add("hikikaekin_calc_sbt")
        dt.Columns.Add("sashidashi_zip")
        dt.Columns.Add("sashidashi_ken_jis")
        dt.Columns.Add("sashidashi_shiku_jis")
        dt.Columns.Add("chitai_kbn")
        dt.Columns.Add("kofu_sbt")
        dt.Columns.Add("kanyusya_nm")
        dt.Columns.Add("furikae_account")
        dt.Columns.Add("sogo_account")
        dt.Columns.Add("matome_sokin_amn")
        dt.Columns.Add("matome_sokin_kingaku")
        dt.Columns.Add("matome_kakikomi_ymd")
        dt.Columns.Add("matome_nyukin_ymd")
        dt.Columns.Add("matome_keiri_ymd")
        dt.Columns.Add("matome_kessai_sbt")
        dt.Columns.Add("torikomi_ymd")
        dt.Columns.Add("saki_renkeijushin_ymd")
        dt.Columns.Add("syuyaku_ymd")
        dt.Columns.Add("saki_renkeisoshin_ymd")
        dt.Columns.Add("okuriprint_ymd")
        dt.Columns.Add("hikaeprint_ymd")
        dt.Columns.Add("yoyakumake_ymd")
        dt.Columns.Add("khikiukemake_ymd")
        dt.Columns.Add("unchincalc_ymd")
        dt.Columns.Add("todoke_mailmake_ymd")
        dt.Columns.Add("goirai_mailsoshin_ymd")
        dt.Columns.Add("sashidashiprint_ymd")
        dt.Columns.Add("juryosyoprint_ymd")
        dt.Columns.Add("oguchifdmake_ymd")
        dt.Columns.Add("okuripreprint_ymd")
        dt.Columns.Add("khikiuke_sagyo_ymd")
        dt.Columns.Add("haikan_sagyo_ymd")
        dt.Columns.Add("jiko_sagyo_ymd")
        dt.Columns.Add("daibikisokin_sagyo_ymd")
        dt.Columns.Add("hai_statussyuyaku_cd")
        dt.Columns.Add("hai_statusmeisai_cd")
        dt.Columns.Add("syukkamotosaki_kbn")
        dt.Columns.Add("input_kbn")
        dt.Columns.Add("input_hojo_kbn")
        dt.Columns.Add("unchin_siyo_kbn")
        dt.Columns.Add("yumail_spsiyo_kbn")
        dt.Columns.Add("trans_sokosu_suryo")
        dt.Columns.Add("trans_fukusuko_suryo")
        dt.Columns.Add("trans_daibiki_shinadai_kingaku")
        dt.Columns.Add("trans_daibiki_shinashohizei_kingaku")
        dt.Columns.Add("trans_kamotsu_amn")
        dt.Columns.Add("trans_shohin_jyuryo")
        dt.Columns.Add("trans_shikii_jyuryo")
        dt.Columns.Add("trans_songaiyosyo_amn")
        ' The table only holds whatever the grid shows for del_kbn; it is never used to drop the
        ' row.
        dt.Columns.Add("del_kbn")
        dt.Columns.Add("toroku_ymd")
        dt.Columns.Add("koshin_ymd")
        dt.Columns.Add("com_member_id")
        dt.Columns.Add("com_pc_id")
        dt.Columns.Add("login_group_id")
        dt.Columns.Add("login_user_id")
        ' kanri_no, meisai_no and meisai_eda_no sit near the end of the schema. The table sets no
        ' primary key, so nothing here checks that they are unique.
        dt.Columns.Add("kanri_no")
        dt.Columns.Add("meisai_no")
        dt.Columns.Add("meisai_eda_no")
        dt.Columns.Add("matome_shinadai_kingaku")
        dt.Columns.Add("matome_shinashohizei_kingaku")
        dt.Columns.Add("matome_shinainshizei_kingaku")
        dt.Columns.Add("matome_shinakazei_kingaku")

        ' Returns a table with columns and no rows; GetGridData adds the one row it builds.
        Return dt
    End Function

#Region "Functionコメント"
    ''' <summary>
    ''' データテーブルのフィールドにデータをセットする
    ''' </summary>
#End Region
    ''' <summary>
    ''' Copies grid row iRow of the form's frgGrid into a new table from InitDataTable, one column
    ''' at a time by name. Each cell goes through ToString().Trim, so every stored value is trimmed
    ''' text. The result always has exactly one row. This needs the constructor to have been given a
    ''' form whose grid has a cell for each of the 248 names. iRow must also be a row index the
    ''' grid's Item accepts.
    ''' </summary>
    Public Function GetGridData(ByVal iRow As Integer) As DataTable
        ' A fresh table on each call, so two calls for different rows give two separate one-row
        ' tables, never one table with two rows.
        Dim dt As DataTable = InitDataTable()
        Dim row As DataRow
        ' NewRow gives a row with this table's columns but does not attach it; the row stays
        ' detached until dt.Rows.Add below.
        row = dt.NewRow
        ' m_form is read here. A form that was Nothing at construction fails at this point with
        ' NullReferenceException.
        With m_form.frgGrid
            ' ToString followed by Trim turns a cell holding "  A123 " into "A123". If a cell's
            ' value is Nothing, ToString throws NullReferenceException and no table is returned.
            row("syuyaku_kanri_no") = .Item(iRow, "syuyaku_kanri_no").ToString().Trim
            row("moto_commember_id") = .Item(iRow, "moto_commember_id").ToString().Trim
            row("moto_pc_id") = .Item(iRow, "moto_pc_id").ToString().Trim
            row("moto_login_group_id") = .Item(iRow, "moto_login_group_id").ToString().Trim
            row("moto_login_user_id") = .Item(iRow, "moto_login_user_id").ToString().Trim
            row("moto_login_group_nm") = .Item(iRow, "moto_login_group_nm").ToString().Trim
            row("moto_login_user_nm") = .Item(iRow, "moto_login_user_nm").ToString().Trim
            row("moto_zip") = .Item(iRow, "moto_zip").ToString().Trim
            row("moto_tel") = .Item(iRow, "moto_tel").ToString().Trim
            row("moto_jis") = .Item(iRow, "moto_jis").ToString().Trim
            row("moto_adr_banchi") = .Item(iRow, "moto_adr_banchi").ToString().Trim
            row("moto_adr_gou") = .Item(iRow, "moto_adr_gou").ToString().Trim
            row("moto_adr_biru") = .Item(iRow, "moto_adr_biru").ToString().Trim
            row("todoke_group_cd") = .Item(iRow, "todoke_group_cd").ToString().Trim
            row("syori_no") = .Item(iRow, "syori_no").ToString().Trim
            row("okyakusama_kanri_no") = .Item(iRow, "okyakusama_kanri_no").ToString().Trim
            row("tsuiseki_no") = .Item(iRow, "tsuiseki_no").ToString().Trim
            row("daihyo_tsuiseki_no") = .Item(iRow, "daihyo_tsuiseki_no").ToString().Trim
            ' Date columns are copied as the cell's ToString text; if a cell holds a Date value,
            ' its text follows the current culture's format, not a fixed layout.
            row("uketsuke_ymd") = .Item(iRow, "uketsuke_ymd").ToString().Trim
            row("haisoyoteidd_ymd") = .Item(iRow, "haisoyoteidd_ymd").ToString().Trim
            row("haisoyoteitime_kbn") = .Item(iRow, "haisoyoteitime_kbn").ToString().Trim
            row("hassou_ymd") = .Item(iRow, "hassou_ymd").ToString().Trim
            row("syukka_kigen_ymd") = .Item(iRow, "syukka_kigen_ymd").ToString().Trim
            row("tochaku_kigen_ymd") = .Item(iRow, "tochaku_kigen_ymd").ToString().Trim
            row("yubin_sbt") = .Item(iRow, "yubin_sbt").ToString().Trim
            row("horei_sbt") = .Item(iRow, "horei_sbt").ToString().Trim
            row("motochaku_sbt") = .Item(iRow, "motochaku_sbt").ToString().Trim
            row("daibiki_sbt") = .Item(iRow, "daibiki_sbt").ToString().Trim
            row("kakitome_security_sbt") = .Item(iRow, "kakitome_security_sbt").ToString().Trim
            row("print_no") = .Item(iRow, "print_no").ToString().Trim
            row("todoke_kokyaku_key_cd") = .Item(iRow, "todoke_kokyaku_key_cd").ToString().Trim
            row("todoke_kokyaku_zip") = .Item(iRow, "todoke_kokyaku_zip").ToString().Trim
            row("todoke_kokyaku_adr1") = .Item(iRow, "todoke_kokyaku_adr1").ToString().Trim
            row("todoke_kokyaku_adr2") = .Item(iRow, "todoke_kokyaku_adr2").ToString().Trim
            row("todoke_kokyaku_adr3") = .Item(iRow, "todoke_kokyaku_adr3").ToString().Trim
            row("todoke_kokyaku1_nm") = .Item(iRow, "todoke_kokyaku1_nm").ToString().Trim
            row("todoke_kokyaku2_nm") = .Item(iRow, "todoke_kokyaku2_nm").ToString().Trim
            row("todoke_kokyakukana1_kn") = .Item(iRow, "todoke_kokyakukana1_kn").ToString().Trim
            row("todoke_kokyakukana2_kn") = .Item(iRow, "todoke_kokyakukana2_kn").ToString().Trim
            row("todoke_keisho_kbn") = .Item(iRow, "todoke_keisho_kbn").ToString().Trim
            row("todoke_kokyaku_tel") = .Item(iRow, "todoke_kokyaku_tel").ToString().Trim
            row("todoke_mail1_adr") = .Item(iRow, "todoke_mail1_adr").ToString().Trim
            row("todoke_mail1_sbt") = .Item(iRow, "todoke_mail1_sbt").ToString().Trim
            row("todoke_mail2_adr") = .Item(iRow, "todoke_mail2_adr").ToString().Trim
            row("todoke_mail2_sbt") = .Item(iRow, "todoke_mail2_sbt").ToString().Trim
            row("todoke_kyokudome_kbn") = .Item(iRow, "todoke_kyokudome_kbn").ToString().Trim
            row("todoke_kyokudome_zip") = .Item(iRow, "todoke_kyokudome_zip").ToString().Trim
            row("todoke_haitatsumail_kbn") = .Item(iRow, "todoke_haitatsumail_kbn").ToString().Trim
            row("todoke_saihaitatsumail_kbn") = .Item(iRow, "todoke_saihaitatsumail_kbn").ToString().Trim
            row("todoke_kokyaku_jis") = .Item(iRow, "todoke_kokyaku_jis").ToString().Trim
            row("todoke_customerbar_cd") = .Item(iRow, "todoke_customerbar_cd").ToString().Trim
            row("goirai_kokyaku_key_cd") = .Item(iRow, "goirai_kokyaku_key_cd").ToString().Trim
            row("goirai_riyo_doitsu_kbn") = .Item(iRow, "goirai_riyo_doitsu_kbn").ToString().Trim
            row("goirai_kokyaku_zip") = .Item(iRow, "goirai_kokyaku_zip").ToString().Trim
            row("goirai_kokyaku_adr1") = .Item(iRow, "goirai_kokyaku_adr1").ToString().Trim
            row("goirai_kokyaku_adr2") = .Item(iRow, "goirai_kokyaku_adr2").ToString().Trim
            row("goirai_kokyaku_adr3") = .Item(iRow, "goirai_kokyaku_adr3").ToString().Trim
            row("goirai_kokyaku1_nm") = .Item(iRow, "goirai_kokyaku1_nm").ToString().Trim
            row("goirai_kokyaku2_nm") = .Item(iRow, "goirai_kokyaku2_nm").ToString().Trim
            row("goirai_kokyakukana1_kn") = .Item(iRow, "goirai_kokyakukana1_kn").ToString().Trim
            row("goirai_kokyakukana2_kn") = .Item(iRow, "goirai_kokyakukana2_kn").ToString().Trim
            row("goirai_keisho_kbn") = .Item(iRow, "goirai_keisho_kbn").ToString().Trim
            row("goirai_kokyaku_tel") = .Item(iRow, "goirai_kokyaku_tel").ToString().Trim
            row("goirai_mail1_adr") = .Item(iRow, "goirai_mail1_adr").ToString().Trim
            row("goirai_mail1_sbt") = .Item(iRow, "goirai_mail1_sbt").ToString().Trim
            row("goirai_mail2_adr") = .Item(iRow, "goirai_mail2_adr").ToString().Trim
            row("goirai_mail2_sbt") = .Item(iRow, "goirai_mail2_sbt").ToString().Trim
            row("goirai_niokurishiji_kbn") = .Item(iRow, "goirai_niokurishiji_kbn").ToString().Trim
            row("goirai_todokemail_kbn") = .Item(iRow, "goirai_todokemail_kbn").ToString().Trim
            row("goirai_todokehagaki_kbn") = .Item(iRow, "goirai_todokehagaki_kbn").ToString().Trim
            row("goirai_kokyaku_jis") = .Item(iRow, "goirai_kokyaku_jis").ToString().Trim
            row("goirai_customerbar_cd") = .Item(iRow, "goirai_customerbar_cd").ToString().Trim
            row("goirai_mailriyo_kbn") = .Item(iRow, "goirai_mailriyo_kbn").ToString().Trim
            row("syuka_iraisaki_tensho_cd") = .Item(iRow, "syuka_iraisaki_tensho_cd").ToString().Trim
            row("syuka_kokyaku_zip") = .Item(iRow, "syuka_kokyaku_zip").ToString().Trim
            row("syuka_kokyaku_adr1") = .Item(iRow, "syuka_kokyaku_adr1").ToString().Trim
            row("syuka_kokyaku_adr2") = .Item(iRow, "syuka_kokyaku_adr2").ToString().Trim
            row("syuka_kokyaku_adr3") = .Item(iRow, "syuka_kokyaku_adr3").ToString().Trim
            row("syuka_kokyaku1_nm") = .Item(iRow, "syuka_kokyaku1_nm").ToString().Trim
            row("syuka_kokyaku2_nm") = .Item(iRow, "syuka_kokyaku2_nm").ToString().Trim
            row("syuka_kokyakukana1_kn") = .Item(iRow, "syuka_kokyakukana1_kn").ToString().Trim
            row("syuka_kokyakukana2_kn") = .Item(iRow, "syuka_kokyakukana2_kn").ToString().Trim
            row("syuka_keisho_kbn") = .Item(iRow, "syuka_keisho_kbn").ToString().Trim
            row("syuka_kokyaku_tel") = .Item(iRow, "syuka_kokyaku_tel").ToString().Trim
            row("syuka_kokyaku_jis") = .Item(iRow, "syuka_kokyaku_jis").ToString().Trim
            row("jyuchu_no") = .Item(iRow, "jyuchu_no").ToString().Trim
            row("waremono_kbn") = .Item(iRow, "waremono_kbn").ToString().Trim
            row("namamono_kbn") = .Item(iRow, "namamono_kbn").ToString().Trim
            row("binrui_kbn") = .Item(iRow, "binrui_kbn").ToString().Trim
            row("sakasama_ng_kbn") = .Item(iRow, "sakasama_ng_kbn").ToString().Trim
            row("shitadumi_ng_kbn") = .Item(iRow, "shitadumi_ng_kbn").ToString().Trim
            row("size_kbn") = .Item(iRow, "size_kbn").ToString().Trim
            ' A numeric cell becomes its ToString text, so 2.5 is stored as "2.5" in the String
            ' column; no range or unit check is done.
            row("shohin_jyuryo_amn") = .Item(iRow, "shohin_jyuryo_amn").ToString().Trim
            row("shikii_jyuryo") = .Item(iRow, "shikii_jyuryo").ToString().Trim
            row("over_25kg_kbn") = .Item(iRow, "over_25kg_kbn").ToString().Trim
            row("nimotsu_amn") = .Item(iRow, "nimotsu_amn").ToString().Trim
            row("songaiyosyo_amn") = .Item(iRow, "songaiyosyo_amn").ToString().Trim
            row("haitatsushitei_sbt") = .Item(iRow, "haitatsushitei_sbt").ToString().Trim
            row("haitatsushitei_ymd") = .Item(iRow, "haitatsushitei_ymd").ToString().Trim
            row("haitatsushitei_yobi_sbt") = .Item(iRow, "haitatsushitei_yobi_sbt").ToString().Trim
            row("haitatsushitei_zon_kbn") = .Item(iRow, "haitatsushitei_zon_kbn").ToString().Trim
            row("sashidashi_kbn") = .Item(iRow, "sashidashi_kbn").ToString().Trim
            row("yupack_oufukuwari_kbn") = .Item(iRow, "yupack_oufukuwari_kbn").ToString().Trim
            row("yupack_suryowari_kbn") = .Item(iRow, "yupack_suryowari_kbn").ToString().Trim
            row("yupack_fukusuwari_kbn") = .Item(iRow, "yupack_fukusuwari_kbn").ToString().Trim
            row("yupack_doitsuwari_kbn") = .Item(iRow, "yupack_doitsuwari_kbn").ToString().Trim
            row("yupack_seisakuwari_kbn") = .Item(iRow, "yupack_seisakuwari_kbn").ToString().Trim
            row("setshohin_cd") = .Item(iRow, "setshohin_cd").ToString().Trim
            row("setshohin_kbn") = .Item(iRow, "setshohin_kbn").ToString().Trim
            row("sou_kosu") = .Item(iRow, "sou_kosu").ToString().Trim
            row("yuso_kosu") = .Item(iRow, "yuso_kosu").ToString().Trim
            row("kiji1_nm") = .Item(iRow, "kiji1_nm").ToString().Trim
            row("kiji2_nm") = .Item(iRow, "kiji2_nm").ToString().Trim
            row("free_biko01") = .Item(iRow, "free_biko01").ToString().Trim
            row("free_biko02") = .Item(iRow, "free_biko02").ToString().Trim
            row("free_biko03") = .Item(iRow, "free_biko03").ToString().Trim
            row("free_biko04") = .Item(iRow, "free_biko04").ToString().Trim
            row("free_biko05") = .Item(iRow, "free_biko05").ToString().Trim
            row("free_biko06") = .Item(iRow, "free_biko06").ToString().Trim
            row("free_biko07") = .Item(iRow, "free_biko07").ToString().Trim
            row("free_biko08") = .Item(iRow, "free_biko08").ToString().Trim
            row("free_biko09") = .Item(iRow, "free_biko09").ToString().Trim
            row("free_biko10") = .Item(iRow, "free_biko10").ToString().Trim
            row("kukoriyo_kbn") = .Item(iRow, "kukoriyo_kbn").ToString().Trim
            row("kokusya_nm") = .Item(iRow, "kokusya_nm").ToString().Trim
            row("riyobin_nm") = .Item(iRow, "riyobin_nm").ToString().Trim
            row("leisure_kbn") = .Item(iRow, "leisure_kbn").ToString().Trim
            row("play_ymd") = .Item(iRow, "play_ymd").ToString().Trim
            row("play_hh") = .Item(iRow, "play_hh").ToString().Trim
            row("club_honsu") = .Item(iRow, "club_honsu").ToString().Trim
            row("fukurosyuka_ymd") = .Item(iRow, "fukurosyuka_ymd").ToString().Trim
            row("okurijyo_place_kbn") = .Item(iRow, "okurijyo_place_kbn").ToString().Trim
            row("saki_com_member_id") = .Item(iRow, "saki_com_member_id").ToString().Trim
            row("saki_com_pc_id") = .Item(iRow, "saki_com_pc_id").ToString().Trim
            row("saki_login_group_id") = .Item(iRow, "saki_login_group_id").ToString().Trim
            row("saki_login_user_id") = .Item(iRow, "saki_login_user_id").ToString().Trim
            row("saki_login_group_nm") = .Item(iRow, "saki_login_group_nm").ToString().Trim
            row("saki_login_user_nm") = .Item(iRow, "saki_login_user_nm").ToString().Trim
            row("saki_zip") = .Item(iRow, "saki_zip").ToString().Trim
            row("saki_tel") = .Item(iRow, "saki_tel").ToString().Trim
            row("saki_jis") = .Item(iRow, "saki_jis").ToString().Trim
            row("saki_adr_banchi") = .Item(iRow, "saki_adr_banchi").ToString().Trim
            row("saki_adr_gou") = .Item(iRow, "saki_adr_gou").ToString().Trim
            row("saki_adr_biru") = .Item(iRow, "saki_adr_biru").ToString().Trim
            row("saki_okuri_inf_kbn") = .Item(iRow, "saki_okuri_inf_kbn").ToString().Trim
            row("saki_okuri_inf_mail_adr") = .Item(iRow, "saki_okuri_inf_mail_adr").ToString().Trim
            row("shiten_renkei_kbn") = .Item(iRow, "shiten_renkei_kbn").ToString().Trim
            ' Amount fields are copied as text like the rest; nothing here recomputes or checks
            ' totals between related amount columns.
            row("daibiki_shinadai_kingaku") = .Item(iRow, "daibiki_shinadai_kingaku").ToString().Trim
            row("daibiki_shinashohizei_kingaku") = .Item(iRow, "daibiki_shinashohizei_kingaku").ToString().Trim
            row("daibiki_shinakazei_kingaku") = .Item(iRow, "daibiki_shinakazei_kingaku").ToString().Trim
            row("daibiki_shinainshizei_kingaku") = .Item(iRow, "daibiki_shinainshizei_kingaku").ToString().Trim
            row("daibiki_shinasokin_amn") = .Item(iRow, "daibiki_shinasokin_amn").ToString().Trim
            row("daibiki_shinasokin_kingaku") = .Item(iRow, "daibiki_shinasokin_kingaku").ToString().Trim
            row("daibiki_sokin_kbn") = .Item(iRow, "daibiki_sokin_kbn").ToString().Trim
            row("unchin_amn") = .Item(iRow, "unchin_amn").ToString().Trim
            row("fukurounchin_amn") = .Item(iRow, "fukurounchin_amn").ToString().Trim
            row("kihonryokin_amn") = .Item(iRow, "kihonryokin_amn").ToString().Trim
            row("warimashi_amn") = .Item(iRow, "warimashi_amn").ToString().Trim
            row("sokutatsushitei_amn") = .Item(iRow, "sokutatsushitei_amn").ToString().Trim
            row("horei_amn") = .Item(iRow, "horei_amn").ToString().Trim
            row("waribiki_amn") = .Item(iRow, "waribiki_amn").ToString().Trim
            row("yuubinsyokei_amn") = .Item(iRow, "yuubinsyokei_amn").ToString().Trim
            row("kakitome_amn") = .Item(iRow, "kakitome_amn").ToString().Trim
            row("shizai_amn") = .Item(iRow, "shizai_amn").ToString().Trim
            row("daibiki_hikikae_amn") = .Item(iRow, "daibiki_hikikae_amn").ToString().Trim
            row("chosei_amn") = .Item(iRow, "chosei_amn").ToString().Trim
            row("sonota_amn") = .Item(iRow, "sonota_amn").ToString().Trim
            row("unchinshohizei_amn") = .Item(iRow, "unchinshohizei_amn").ToString().Trim
            row("ryosyu_amn") = .Item(iRow, "ryosyu_amn").ToString().Trim
            row("tomeoki_kikan") = .Item(iRow, "tomeoki_kikan").ToString().Trim
            row("zip_error_kbn") = .Item(iRow, "zip_error_kbn").ToString().Trim
            row("comgyoshu_kbn") = .Item(iRow, "comgyoshu_kbn").ToString().Trim
            row("kamotsushohin_cd") = .Item(iRow, "kamotsushohin_cd").ToString().Trim
            row("tokushuyuso_kbn") = .Item(iRow, "tokushuyuso_kbn").ToString().Trim
            row("shiwake_no") = .Item(iRow, "shiwake_no").ToString().Trim
            row("haiten_cd") = .Item(iRow, "haiten_cd").ToString().Trim
            row("chakuunchin_cd") = .Item(iRow, "chakuunchin_cd").ToString().Trim
            row("shiharai_kbn") = .Item(iRow, "shiharai_kbn").ToString().Trim
            row("tokuryokin_sbt") = .Item(iRow, "tokuryokin_sbt").ToString().Trim
            row("ryokin_taikei_kbn") = .Item(iRow, "ryokin_taikei_kbn").ToString().Trim
            row("ryokin_sizeorjyuryo") = .Item(iRow, "ryokin_sizeorjyuryo").ToString().Trim
            row("ryokin_calc_kbn") = .Item(iRow, "ryokin_calc_kbn").ToString().Trim
            row("ryokin_calc_error_kbn") = .Item(iRow, "ryokin_calc_error_kbn").ToString().Trim
            row("shohizei_bear_kbn") = .Item(iRow, "shohizei_bear_kbn").ToString().Trim
            row("shohizei_calc_kbn") = .Item(iRow, "shohizei_calc_kbn").ToString().Trim
            row("hikikaekin_calc_sbt") = .Item(iRow, "hikikaekin_calc_sbt").ToString().Trim
            row("sashidashi_zip") = .Item(iRow, "sashidashi_zip").ToString().Trim
            row("sashidashi_ken_jis") = .Item(iRow, "sashidashi_ken_jis").ToString().Trim
            row("sashidashi_shiku_jis") = .Item(iRow, "sashidashi_shiku_jis").ToString().Trim
            row("chitai_kbn") = .Item(iRow, "chitai_kbn").ToString().Trim
            row("kofu_sbt") = .Item(iRow, "kofu_sbt").ToString().Trim
            row("kanyusya_nm") = .Item(iRow, "kanyusya_nm").ToString().Trim
            row("furikae_account") = .Item(iRow, "furikae_account").ToString().Trim
            row("sogo_account") = .Item(iRow, "sogo_account").ToString().Trim
            row("matome_sokin_amn") = .Item(iRow, "matome_sokin_amn").ToString().Trim
            row("matome_sokin_kingaku") = .Item(iRow, "matome_sokin_kingaku").ToString().Trim
            row("matome_kakikomi_ymd") = .Item(iRow, "matome_kakikomi_ymd").ToString().Trim
            row("matome_nyukin_ymd") = .Item(iRow, "matome_nyukin_ymd").ToString().Trim
            row("matome_keiri_ymd") = .Item(iRow, "matome_keiri_ymd").ToString().Trim
            row("matome_kessai_sbt") = .Item(iRow, "matome_kessai_sbt").ToString().Trim
            row("torikomi_ymd") = .Item(iRow, "torikomi_ymd").ToString().Trim
            row("saki_renkeijushin_ymd") = .Item(iRow, "saki_renkeijushin_ymd").ToString().Trim
            row("syuyaku_ymd") = .Item(iRow, "syuyaku_ymd").ToString().Trim
            row("saki_renkeisoshin_ymd") = .Item(iRow, "saki_renkeisoshin_ymd").ToString().Trim
            row("okuriprint_ymd") = .Item(iRow, "okuriprint_ymd").ToString().Trim
            row("hikaeprint_ymd") = .Item(iRow, "hikaeprint_ymd").ToString().Trim
            row("yoyakumake_ymd") = .Item(iRow, "yoyakumake_ymd").ToString().Trim
            row("khikiukemake_ymd") = .Item(iRow, "khikiukemake_ymd").ToString().Trim
            row("unchincalc_ymd") = .Item(iRow, "unchincalc_ymd").ToString().Trim
            row("todoke_mailmake_ymd") = .Item(iRow, "todoke_mailmake_ymd").ToString().Trim
            row("goirai_mailsoshin_ymd") = .Item(iRow, "goirai_mailsoshin_ymd").ToString().Trim
            row("sashidashiprint_ymd") = .Item(iRow, "sashidashiprint_ymd").ToString().Trim
            row("juryosyoprint_ymd") = .Item(iRow, "juryosyoprint_ymd").ToString().Trim
            row("oguchifdmake_ymd") = .Item(iRow, "oguchifdmake_ymd").ToString().Trim
            row("okuripreprint_ymd") = .Item(iRow, "okuripreprint_ymd").ToString().Trim
            row("khikiuke_sagyo_ymd") = .Item(iRow, "khikiuke_sagyo_ymd").ToString().Trim
            row("haikan_sagyo_ymd") = .Item(iRow, "haikan_sagyo_ymd").ToString().Trim
            row("jiko_sagyo_ymd") = .Item(iRow, "jiko_sagyo_ymd").ToString().Trim
            row("daibikisokin_sagyo_ymd") = .Item(iRow, "daibikisokin_sagyo_ymd").ToString().Trim
            row("hai_statussyuyaku_cd") = .Item(iRow, "hai_statussyuyaku_cd").ToString().Trim
            row("hai_statusmeisai_cd") = .Item(iRow, "hai_statusmeisai_cd").ToString().Trim
            row("syukkamotosaki_kbn") = .Item(iRow, "syukkamotosaki_kbn").ToString().Trim
            row("input_kbn") = .Item(iRow, "input_kbn").ToString().Trim
            row("input_hojo_kbn") = .Item(iRow, "input_hojo_kbn").ToString().Trim
            row("unchin_siyo_kbn") = .Item(iRow, "unchin_siyo_kbn").ToString().Trim
            row("yumail_spsiyo_kbn") = .Item(iRow, "yumail_spsiyo_kbn").ToString().Trim
            row("trans_sokosu_suryo") = .Item(iRow, "trans_sokosu_suryo").ToString().Trim
            row("trans_fukusuko_suryo") = .Item(iRow, "trans_fukusuko_suryo").ToString().Trim
            row("trans_daibiki_shinadai_kingaku") = .Item(iRow, "trans_daibiki_shinadai_kingaku").ToString().Trim
            row("trans_daibiki_shinashohizei_kingaku") = .Item(iRow, "trans_daibiki_shinashohizei_kingaku").ToString().Trim
            row("trans_kamotsu_amn") = .Item(iRow, "trans_kamotsu_amn").ToString().Trim
            row("trans_shohin_jyuryo") = .Item(iRow, "trans_shohin_jyuryo").ToString().Trim
            row("trans_shikii_jyuryo") = .Item(iRow, "trans_shikii_jyuryo").ToString().Trim
            row("trans_songaiyosyo_amn") = .Item(iRow, "trans_songaiyosyo_amn").ToString().Trim
            ' del_kbn is copied like any other field; the row is returned whatever its value.
            row("del_kbn") = .Item(iRow, "del_kbn").ToString().Trim
            row("toroku_ymd") = .Item(iRow, "toroku_ymd").ToString().Trim
            row("koshin_ymd") = .Item(iRow, "koshin_ymd").ToString().Trim
            row("com_member_id") = .Item(iRow, "com_member_id").ToString().Trim
            row("com_pc_id") = .Item(iRow, "com_pc_id").ToString().Trim
            row("login_group_id") = .Item(iRow, "login_group_id").ToString().Trim
            row("login_user_id") = .Item(iRow, "login_user_id").ToString().Trim
            ' These three identifying fields come from the same grid row as the rest, so the
            ' returned row describes only that one grid row.
            row("kanri_no") = .Item(iRow, "kanri_no").ToString().Trim
            row("meisai_no") = .Item(iRow, "meisai_no").ToString().Trim
            row("meisai_eda_no") = .Item(iRow, "meisai_eda_no").ToString().Trim
            row("matome_shinadai_kingaku") = .Item(iRow, "matome_shinadai_kingaku").ToString().Trim
            row("matome_shinashohizei_kingaku") = .Item(iRow, "matome_shinashohizei_kingaku").ToString().Trim
            row("matome_shinainshizei_kingaku") = .Item(iRow, "matome_shinainshizei_kingaku").ToString().Trim
            row("matome_shinakazei_kingaku") = .Item(iRow, "matome_shinakazei_kingaku").ToString().Trim
        End With

        ' Attaching the row only after every field is set means a failure in any earlier read
        ' leaves no partly filled row in a returned table. The exception leaves the method, so
        ' nothing is returned.
        dt.Rows.Add(row)

        ' The returned table holds copied strings and has no link back to the grid. Changing it
        ' does not change frgGrid, and later edits to the grid are not reflected in it.
        Return dt
    End Function



#Region "コンストラクタ・デストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
#End Region
    ''' <summary>
    ''' Takes the form whose grid GetGridData reads. The dictionary methods work the same whatever
    ''' form is passed.
    ''' </summary>
    Public Sub New(ByVal argForm As DeliveryLabelForm)
        ' The reference is stored without a null check. A Nothing form is accepted here and only
        ' fails later, inside GetGridData.
        m_form = argForm
    End Sub


End Class
