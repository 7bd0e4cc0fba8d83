' Sets up the delivery label grid frgGrid: it hides a long run of data columns, applies a stored
' column order chosen by the login role and the start mode, and gives many code columns a DataMap
' so that stored codes show as readable names. It then builds two user-name dictionaries from
' member tables, adds three underlined link styles, loads a link URL and parameter from one
' settings row into HyperLinkUrl and HyperLinkParam, and hooks the mouse and owner-draw handlers.
' The method reads the form state SyukaSakiUser, m_startMode, fnc and service. Every column it
' names by key has to exist in frgGrid before it runs. The handlers are attached last, after the
' link fields have been loaded.
Imports jp.pelrora.LabelPrintClient.Z01I01V01

Partial Public Class DeliveryLabelForm
    Inherits Z01I01V01.Forms.BaseForm

#Region "グリッド初期設定"
    ''' <summary>
    ''' グリッド設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeGrid()

        'グリッド表示制御========================================================================
        frgGrid.Cols("com_member_id").Visible = False                                       '会員ID
        ' Setting Visible to False only hides the column from view. The column and its cell values
        ' stay in the grid, so code that reads or writes these fields by column name keeps working
        ' while the user never sees them.
        frgGrid.Cols("com_pc_id").Visible = False                                           '会員別PCID
        frgGrid.Cols("login_group_id").Visible = False                                      '作業グループID
        ' login_user_id is hidden here, but it still gets a DataMap from service.GetUserList
        ' further down. The map changes only how a value would be displayed, not the value the
        ' cell stores.
        frgGrid.Cols("login_user_id").Visible = False                                      '作業者ID
        frgGrid.Cols("kanri_no").Visible = False                                           '管理番号
        frgGrid.Cols("meisai_no").Visible = False                                           '明細番号
        frgGrid.Cols("meisai_eda_no").Visible = False                                       '明細枝番号
        frgGrid.Cols("uketsuke_ymd").Visible = False                                        '受付年月日
        ' haisoyoteitime_kbn is hidden here and yet receives a 発送予定時間区分 DataMap below. Hiding and
        ' mapping are independent, so the mapped names would appear if the column were made
        ' visible again.
        frgGrid.Cols("haisoyoteitime_kbn").Visible = False                            '発送予定時間区分
        frgGrid.Cols("okyakusama_kanri_no").Visible = False                                 'お客様管理番号
        frgGrid.Cols("daihyo_tsuiseki_no").Visible = False                                  '代表追跡番号
        ' daibiki_sbt and kakitome_security_sbt (next line) are both hidden and both mapped below.
        ' The same holds for many later *_kbn and *_sbt columns in this list.
        frgGrid.Cols("daibiki_sbt").Visible = False                                         '代引種別
        frgGrid.Cols("kakitome_security_sbt").Visible = False                         '書留／セキュリティ／特定記録種別
        frgGrid.Cols("haitatsu_zon_shiteiyubin_sbt").Visible = False                        '配達対象指定郵便種別
        frgGrid.Cols("size_kbn").Visible = False                                           '商品サイズ区分
        frgGrid.Cols("todoke_kokyaku_key_cd").Visible = False                               'お届け先顧客キーコード
        frgGrid.Cols("todoke_kokyakukana1_kn").Visible = False                              'お届け先顧客名称１カナ
        frgGrid.Cols("todoke_kokyakukana2_kn").Visible = False                              'お届け先顧客名称２カナ
        frgGrid.Cols("todoke_keisho_kbn").Visible = False                                   'お届け先敬称区分
        frgGrid.Cols("todoke_mail1_adr").Visible = False                                    'お届け先メール１
        frgGrid.Cols("todoke_mail1_sbt").Visible = False                                    'お届け先メール１種別
        frgGrid.Cols("todoke_mail2_adr").Visible = False                                    'お届け先メール２
        frgGrid.Cols("todoke_mail2_sbt").Visible = False                                    'お届け先メール２種別
        frgGrid.Cols("todoke_kyokudome_kbn").Visible = False                          'お届け先局留め区分
        frgGrid.Cols("todoke_kyokudome_zip").Visible = False                                'お届け先局留め郵便番号
        frgGrid.Cols("todoke_kyokudomemail_kbn").Visible = False                '郵便局留めメール利用区分
        frgGrid.Cols("todoke_haitatsumail_kbn").Visible = False                 'お届け予定メール利用区分
        frgGrid.Cols("todoke_saihaitatsumail_kbn").Visible = False            'ご不在連絡メール利用区分
        frgGrid.Cols("todoke_kokyaku_jis").Visible = False                                  'お届け先顧客JISコード
        frgGrid.Cols("todoke_customerbar_cd").Visible = False                               'お届け先カスタマバーコード
        frgGrid.Cols("okurijyo_place_kbn").Visible = False                            '送り状発行場所区分
        ' Among the saki_ columns, saki_login_user_nm is hidden but receives the dictionary built
        ' from GetEntryMemberUserList near the end of this method.
        frgGrid.Cols("saki_com_member_id").Visible = False                                  '出荷先会員ID
        frgGrid.Cols("saki_com_pc_id").Visible = False                                      '出荷先会員別PCID
        frgGrid.Cols("saki_login_group_id").Visible = False                                 '出荷先作業グループID
        frgGrid.Cols("saki_login_user_id").Visible = False                                 '出荷先作業者ID
        frgGrid.Cols("saki_login_group_nm").Visible = False                                 '出荷先作業グループ名称
        frgGrid.Cols("saki_login_user_nm").Visible = False                                 '出荷先作業者名称
        frgGrid.Cols("saki_zip").Visible = False                                            '出荷先郵便番号
        frgGrid.Cols("saki_tel").Visible = False                                            '出荷先電話番号
        frgGrid.Cols("saki_jis").Visible = False                                            '出荷先JISコード
        frgGrid.Cols("saki_adr_banchi").Visible = False                                     '出荷先住所番地
        frgGrid.Cols("saki_adr_gou").Visible = False                                        '出荷先住所号
        frgGrid.Cols("saki_adr_biru").Visible = False                                       '出荷先住所ビル
        frgGrid.Cols("saki_okuri_inf_kbn").Visible = False                            '出荷先送状発行通知区分
        frgGrid.Cols("saki_okuri_inf_mail_adr").Visible = False                             '出荷先送状発行通知メールアドレス
        frgGrid.Cols("syuka_iraisaki_tensho_cd").Visible = False                            '出荷依頼先店所コード
        frgGrid.Cols("lin_shop_nm").Visible = False                                        '出荷依頼先店所名（ミドルネーム）
        frgGrid.Cols("syuka_kokyaku_zip").Visible = False                                   '出荷先郵便番号
        frgGrid.Cols("syuka_kokyaku_adr1").Visible = False                                  '出荷先住所１
        frgGrid.Cols("syuka_kokyaku_adr2").Visible = False                                  '出荷先住所２
        frgGrid.Cols("syuka_kokyaku_adr3").Visible = False                                  '出荷先住所３
        frgGrid.Cols("syuka_kokyaku1_nm").Visible = False                                   '出荷先顧客名称１
        frgGrid.Cols("syuka_kokyaku2_nm").Visible = False                                   '出荷先顧客名称２
        frgGrid.Cols("syuka_kokyakukana1_kn").Visible = False                               '出荷先顧客名称１カナ
        frgGrid.Cols("syuka_kokyakukana2_kn").Visible = False                               '出荷先顧客名称２カナ
        frgGrid.Cols("syuka_keisho_kbn").Visible = False                                    '出荷先敬称区分
        frgGrid.Cols("syuka_kokyaku_tel").Visible = False                                   '出荷先顧客電話
        frgGrid.Cols("syuka_kokyaku_jis").Visible = False                                   '出荷先JISコード
        frgGrid.Cols("goirai_kokyaku_key_cd").Visible = False                               '依頼主顧客キーコード
        frgGrid.Cols("goirai_riyo_doitsu_kbn").Visible = False                              '依頼主 利用者同一区分
        frgGrid.Cols("goirai_kokyaku_zip").Visible = False                                  '依頼主郵便番号
        frgGrid.Cols("goirai_kokyaku_adr1").Visible = False                                 '依頼主住所１
        frgGrid.Cols("goirai_kokyaku_adr2").Visible = False                                 '依頼主住所２
        frgGrid.Cols("goirai_kokyaku_adr3").Visible = False                                 '依頼主住所３
        frgGrid.Cols("goirai_kokyakukana1_kn").Visible = False                              '依頼主顧客名称１カナ
        frgGrid.Cols("goirai_kokyakukana2_kn").Visible = False                              '依頼主顧客名称２カナ
        frgGrid.Cols("goirai_keisho_kbn").Visible = False                                   '依頼主敬称区分
        frgGrid.Cols("goirai_kokyaku_tel").Visible = False                                  '依頼主顧客電話
        frgGrid.Cols("goirai_mail1_adr").Visible = False                                    '依頼主メール１
        frgGrid.Cols("goirai_mail1_sbt").Visible = False                                    '依頼主メール１種別
        frgGrid.Cols("goirai_mail2_adr").Visible = False                                    '依頼主メール２
        frgGrid.Cols("goirai_mail2_sbt").Visible = False                                    '依頼主メール２種別
        frgGrid.Cols("goirai_niokurishiji_kbn").Visible = False                       '依頼主荷送人指図区分
        frgGrid.Cols("goirai_todokemail_kbn").Visible = False                         '依頼主お届け完了メール利用区分
        frgGrid.Cols("goirai_kokyaku_jis").Visible = False                                  '依頼主顧客JISコード
        frgGrid.Cols("goirai_customerbar_cd").Visible = False                               '依頼主カスタマバーコード
        frgGrid.Cols("goirai_mailriyo_kbn").Visible = False                           '依頼主メール利用区分
        ' Among the moto_ columns, moto_login_user_nm is hidden but receives the dictionary built
        ' from GetBaseMemberUserList near the end of this method.
        frgGrid.Cols("moto_commember_id").Visible = False                                   '元・着会員別ＩＤ
        frgGrid.Cols("moto_pc_id").Visible = False                                          '元・着元会員別PCID
        frgGrid.Cols("moto_login_group_id").Visible = False                                 '元・着作業グループID
        frgGrid.Cols("moto_login_user_id").Visible = False                                 '元・着作業者ID
        frgGrid.Cols("moto_login_group_nm").Visible = False                                 '元・着作業グループ名称
        frgGrid.Cols("moto_login_user_nm").Visible = False                                 '元・着作業者名称
        frgGrid.Cols("moto_zip").Visible = False                                            '元・着郵便番号
        frgGrid.Cols("moto_tel").Visible = False                                            '元・着顧客電話
        frgGrid.Cols("moto_jis").Visible = False                                            '元・着JISコード
        frgGrid.Cols("moto_adr_banchi").Visible = False                                     '元・着住所番地
        frgGrid.Cols("moto_adr_gou").Visible = False                                        '元・着住所号
        frgGrid.Cols("moto_adr_biru").Visible = False                                       '元・着住所ビル
        frgGrid.Cols("jyuchu_no").Visible = False                                           '住所変換検索キーNo
        frgGrid.Cols("field_yobi07").Visible = False                                        '予備項目7
        frgGrid.Cols("waremono_kbn").Visible = False                                  'こわれもの区分
        frgGrid.Cols("namamono_kbn").Visible = False                                  'なまもの区分
        frgGrid.Cols("binrui_kbn").Visible = False                                    'ビン類区分
        frgGrid.Cols("sakasama_ng_kbn").Visible = False                               '逆さま厳禁区分
        frgGrid.Cols("shitadumi_ng_kbn").Visible = False                              '下積み厳禁区分
        frgGrid.Cols("shohin_jyuryo_amn").Visible = False                                   '商品重量
        frgGrid.Cols("shikii_jyuryo").Visible = False                                       '敷居重量
        ' field_yobi05 is hidden, yet later mapped through GetComboHash_CodeNm with the 重量ゆうパック区分
        ' category. It is the only column here that uses that variant, so its display text comes
        ' from a different lookup than the plain GetComboHash columns.
        frgGrid.Cols("field_yobi05").Visible = False                                        '予備項目5
        frgGrid.Cols("songaiyosyo_amn").Visible = False                                     '損害要償額
        frgGrid.Cols("syukka_kigen_ymd").Visible = False                                    '出荷期限年月日
        frgGrid.Cols("tochaku_kigen_ymd").Visible = False                                   '到着期限年月日
        ' haitatsushitei_sbt is hidden and mapped below. The related haitatsushitei_zon_kbn does
        ' not appear in this hide list, so its map is visible to the user.
        frgGrid.Cols("haitatsushitei_sbt").Visible = False                            '速達・配達日指定種別
        frgGrid.Cols("haitatsushitei_yobi_sbt").Visible = False                             '速達・配達日指定予備種別
        frgGrid.Cols("sashidashi_kbn").Visible = False                                '差出方法区分
        frgGrid.Cols("yupack_oufukuwari_kbn").Visible = False                         'ゆうパック往復割引
        frgGrid.Cols("yupack_fukusuwari_kbn").Visible = False                         'ゆうパック複数個割引
        frgGrid.Cols("yupack_doitsuwari_kbn").Visible = False                         'ゆうパック同一割引
        frgGrid.Cols("yupack_seisakuwari_kbn").Visible = False                        'ゆうパック政策運賃割引
        frgGrid.Cols("setshohin_cd").Visible = False                                        'セット商品コード
        frgGrid.Cols("setshohin_kbn").Visible = False                                 'セット商品名ラベル印字区分
        frgGrid.Cols("sou_kosu").Visible = False                                            '総個数
        frgGrid.Cols("yuso_kosu").Visible = False                                           '輸送個数
        frgGrid.Cols("yuso_kosu_eda_no").Visible = False                                    '輸送個数枝番号
        frgGrid.Cols("yuso_kosu_syuyaku_no").Visible = False                                '輸送個数主約番号
        frgGrid.Cols("shohin_cd").Visible = False                                           '商品コード
        frgGrid.Cols("shohin_nm").Visible = False                                           '商品名
        frgGrid.Cols("shohin_suryo").Visible = False                                        '商品数量
        frgGrid.Cols("tax_rate_kbn").Visible = False                                  '消費税率区分
        frgGrid.Cols("daibiki_shinakazei_kingaku").Visible = False                          '代引品発送課税金額
        frgGrid.Cols("daibiki_shinainshizei_kingaku").Visible = False                       '代引品発送内消費税金額
        frgGrid.Cols("daibiki_shinasokin_amn").Visible = False                              '代引品送金額
        frgGrid.Cols("daibiki_matome_kbn").Visible = False                            '代引まとめ区分
        frgGrid.Cols("hikikaekin_syuyaku_kbn").Visible = False                        '引換金集約
        frgGrid.Cols("daibiki_sokin_kbn").Visible = False                             '代引送金方法区分
        ' The article and free-remark columns that follow are hidden and get no DataMap in this
        ' method, so their cells hold and would show raw stored text.
        frgGrid.Cols("kiji1_nm").Visible = False                                            '記事１
        frgGrid.Cols("kiji2_nm").Visible = False                                            '記事２
        frgGrid.Cols("free_biko01").Visible = False                                         '自由備考１
        frgGrid.Cols("free_biko02").Visible = False                                         '自由備考２
        frgGrid.Cols("free_biko03").Visible = False                                         '自由備考３
        frgGrid.Cols("free_biko04").Visible = False                                         '自由備考４
        frgGrid.Cols("free_biko05").Visible = False                                         '自由備考５
        frgGrid.Cols("free_biko06").Visible = False                                         '自由備考６
        frgGrid.Cols("free_biko07").Visible = False                                         '自由備考７
        frgGrid.Cols("free_biko08").Visible = False                                         '自由備考８
        frgGrid.Cols("free_biko09").Visible = False                                         '自由備考９
        frgGrid.Cols("free_biko10").Visible = False                                         '自由備考１０
        frgGrid.Cols("kukoriyo_kbn").Visible = False                                  '空港利用区分
        frgGrid.Cols("kokusya_nm").Visible = False                                          '航空会社名
        frgGrid.Cols("riyobin_nm").Visible = False                                          '利用便名称
        frgGrid.Cols("leisure_kbn").Visible = False                                   'レジャー区分
        frgGrid.Cols("play_ymd").Visible = False                                            '利用年月日
        frgGrid.Cols("play_hh").Visible = False                                             '利用時
        frgGrid.Cols("club_honsu").Visible = False                                          'クラブ本数
        frgGrid.Cols("fukurosyuka_ymd").Visible = False                                     '袋詰出荷年月日
        frgGrid.Cols("unchin_amn").Visible = False                                          '運賃額
        frgGrid.Cols("fukurounchin_amn").Visible = False                                    '袋詰運賃額
        frgGrid.Cols("kihonryokin_amn").Visible = False                                     '基本料金額
        frgGrid.Cols("warimashi_amn").Visible = False                                       '割増料金額
        frgGrid.Cols("sokutatsushitei_amn").Visible = False                                 '速達指定料金額
        frgGrid.Cols("horei_amn").Visible = False                                           '保冷料金額
        frgGrid.Cols("waribiki_amn").Visible = False                                        '割引料金額
        frgGrid.Cols("yuubinsyokei_amn").Visible = False                                    '郵便小計額
        frgGrid.Cols("kakitome_amn").Visible = False                                        '書留料金額
        frgGrid.Cols("shizai_amn").Visible = False                                          '資材料料金額
        frgGrid.Cols("daibiki_hikikae_amn").Visible = False                                 '代引引換額
        frgGrid.Cols("chosei_amn").Visible = False                                          '調整額
        frgGrid.Cols("sonota_amn").Visible = False                                          'その他額
        frgGrid.Cols("unchinshohizei_amn").Visible = False                                  '運賃消費税額
        frgGrid.Cols("ryosyu_amn").Visible = False                                          '領収額
        frgGrid.Cols("tomeoki_kikan").Visible = False                                       '留め置き期間
        frgGrid.Cols("shiwake_no").Visible = False                                          '仕分No
        frgGrid.Cols("haiten_cd").Visible = False                                           '配達店コード
        frgGrid.Cols("kanyusya_nm").Visible = False                                         '加入者名
        frgGrid.Cols("furikae_account").Visible = False                                     '振替口座
        frgGrid.Cols("sogo_account").Visible = False                                        '総合口座
        frgGrid.Cols("syuyaku_kanri_no").Visible = False                                    '主約管理番号
        frgGrid.Cols("todoke_group_cd").Visible = False                                     '届け先グループコード
        frgGrid.Cols("todoke_group_bat_no").Visible = False                                 '届け先グループ番号
        frgGrid.Cols("torikomi_ymd").Visible = False                                        '取込年月日
        frgGrid.Cols("saki_renkeijushin_ymd").Visible = False                               '出荷先連携受信年月日
        frgGrid.Cols("saki_renkeisoshin_ymd").Visible = False                               '出荷先連携送信年月日
        frgGrid.Cols("haikan_sagyo_ymd").Visible = False                                    '廃管作業年月日
        frgGrid.Cols("toroku_ymd").Visible = False                                          '登録年月日
        frgGrid.Cols("koshin_ymd").Visible = False                                          '更新年月日
        frgGrid.Cols("syori_no").Visible = False                                            '処理No
        frgGrid.Cols("nimotsu_amn").Visible = False                                         '荷物額
        frgGrid.Cols("shiten_renkei_kbn").Visible = False                             '支店連携区分
        frgGrid.Cols("zip_error_kbn").Visible = False                                 '郵便番号エラー区分
        frgGrid.Cols("comgyoshu_kbn").Visible = False                                 '会員業種種別
        frgGrid.Cols("kamotsushohin_cd").Visible = False                                    '貨物商品コード
        frgGrid.Cols("tokushuyuso_kbn").Visible = False                               '特殊輸送区分
        frgGrid.Cols("jigyoshoshishobako_kbn").Visible = False                        '事業所私書箱区分
        frgGrid.Cols("chakuunchin_cd").Visible = False                                      '着運賃コード
        ' The payment, fare and tax classification columns from here to hikikaekin_calc_sbt are
        ' hidden, yet most of them get a code map below. ryokin_sizeorjyuryo and ryokin_calc_kbn
        ' are the exceptions and receive no map.
        frgGrid.Cols("shiharai_kbn").Visible = False                                  '支払方法区分
        frgGrid.Cols("tokuryokin_sbt").Visible = False                                '適用特別料金種別
        frgGrid.Cols("ryokin_taikei_kbn").Visible = False                             '料金体系区分
        frgGrid.Cols("ryokin_sizeorjyuryo").Visible = False                                 '料金サイズ／重量区分
        frgGrid.Cols("ryokin_calc_kbn").Visible = False                               '料金計算区分
        frgGrid.Cols("ryokin_calc_error_kbn").Visible = False                         '料金印刷指示区分
        frgGrid.Cols("shohizei_bear_kbn").Visible = False                             '消費税課税負担者区分
        frgGrid.Cols("shohizei_calc_kbn").Visible = False                             '消費税計算区分
        frgGrid.Cols("hikikaekin_calc_sbt").Visible = False                           '引換金計算種別
        frgGrid.Cols("sashidashi_zip").Visible = False                                      '差出人郵便番号
        frgGrid.Cols("sashidashi_ken_jis").Visible = False                                  '県JISコード
        frgGrid.Cols("sashidashi_shiku_jis").Visible = False                                '市区JISコード
        frgGrid.Cols("chitai_kbn").Visible = False                                    '地帯区分
        frgGrid.Cols("kofu_sbt").Visible = False                                      '交付種別
        frgGrid.Cols("matome_sokin_amn").Visible = False                                    'まとめ送金額
        frgGrid.Cols("matome_sokin_kingaku").Visible = False                                'まとめ送金金額
        frgGrid.Cols("matome_kakikomi_ymd").Visible = False                                 'まとめ書込日
        frgGrid.Cols("matome_nyukin_ymd").Visible = False                                   'まとめ入金日
        frgGrid.Cols("matome_keiri_ymd").Visible = False                                    'まとめ経理日
        frgGrid.Cols("matome_kessai_sbt").Visible = False                             'まとめ決済種別
        frgGrid.Cols("syuyaku_ymd").Visible = False                                         '主約年月日
        frgGrid.Cols("hikaeprint_ymd").Visible = False                                      '控プリント発行年月日
        frgGrid.Cols("yoyakumake_ymd").Visible = False                                      '予約票作成年月日
        frgGrid.Cols("khikiukemake_ymd").Visible = False                                    '控用引受票作成年月日
        frgGrid.Cols("tsuiseki_no_ymd").Visible = False                                     '追跡No照会年月日
        frgGrid.Cols("unchincalc_ymd").Visible = False                                      '運賃計算年月日
        frgGrid.Cols("todoke_mailmake_ymd").Visible = False                                 'お届け先メール作成年月日
        frgGrid.Cols("goirai_mailsoshin_ymd").Visible = False                               '依頼主メール送信年月日
        frgGrid.Cols("sashidashiprint_ymd").Visible = False                                 '差出票発行年月日
        frgGrid.Cols("juryosyoprint_ymd").Visible = False                             '受領書発行年月日
        frgGrid.Cols("juryosyo_id").Visible = False                                         '受領書ID
        frgGrid.Cols("oguchifdmake_ymd").Visible = False                                    'お口座振替ファイル作成年月日
        frgGrid.Cols("okuripreprint_ymd").Visible = False                                   '送状プレプリント発行年月日
        frgGrid.Cols("khikiuke_sagyo_ymd").Visible = False                            '控用引受作業年月日
        frgGrid.Cols("jiko_sagyo_ymd").Visible = False                                      '事後作業年月日
        frgGrid.Cols("hai_statussyuyaku_cd").Visible = False                                '廃・主約ステータスコード
        frgGrid.Cols("hai_statusmeisai_cd").Visible = False                                 '廃・明細ステータスコード
        frgGrid.Cols("syukkamotosaki_kbn").Visible = False                            '出荷 元・先区分
        frgGrid.Cols("input_kbn").Visible = False                                     '入力区分
        frgGrid.Cols("input_hojo_kbn").Visible = False                                '入力補助区分
        frgGrid.Cols("unchin_siyo_kbn").Visible = False                               '運賃使用区分
        frgGrid.Cols("yumail_spsiyo_kbn").Visible = False                             'ゆうメール特別（承認）使用区分
        frgGrid.Cols("trans_sokosu_suryo").Visible = False                                  '費用按分元の総個数（総数量）
        frgGrid.Cols("trans_fukusuko_suryo").Visible = False                                '廃作成前後総個数（総数量）の複数個（複数数量）
        frgGrid.Cols("trans_daibiki_shinadai_kingaku").Visible = False                      '代引品代金の代引品の代金額
        frgGrid.Cols("trans_daibiki_shinashohizei_kingaku").Visible = False                 '代引品代金の代引品の消費税金額
        frgGrid.Cols("trans_kamotsu_amn").Visible = False                                   '貨物額
        frgGrid.Cols("trans_shohin_jyuryo").Visible = False                                 '商品（重量）
        frgGrid.Cols("trans_shikii_jyuryo").Visible = False                                 '敷居（重量）
        frgGrid.Cols("trans_songaiyosyo_amn").Visible = False                               '損害要償額
        ' del_kbn is hidden but mapped to 削除処理区分 below, while update_kbn beside it gets no map.
        frgGrid.Cols("del_kbn").Visible = False                                             '削除処理区分
        frgGrid.Cols("update_kbn").Visible = False                                          '更新処理区分
        frgGrid.Cols("matome_shinadai_kingaku").Visible = False                             '集約代引品代金額
        frgGrid.Cols("matome_shinashohizei_kingaku").Visible = False                        '集約代引品消費税額
        frgGrid.Cols("matome_shinainshizei_kingaku").Visible = False                        '集約代引品内消費税額
        frgGrid.Cols("matome_shinakazei_kingaku").Visible = False                           '集約代引品課税金額
        ' field_yobi03 is hidden and is later mapped with the 定形外郵便物規格設定区分 category, the same
        ' wording as its column comment.
        frgGrid.Cols("field_yobi03").Visible = False                                  '定形外郵便物規格設定区分
        ' cvs_hanbetsu_cd through cvs_ninsho_no (seven columns) are all hidden, and each gets its
        ' own GetComboHash map below. That includes the name and number columns, so their stored
        ' values are treated as keys of those categories.
        frgGrid.Cols("cvs_hanbetsu_cd").Visible = False                               'コンビニ等判別コード
        frgGrid.Cols("cvs_gyosya_cd").Visible = False                                       'コンビニ等受取通販店コード
        frgGrid.Cols("cvs_cvs_cd").Visible = False                                          'コンビニ等受取コンビニコード
        frgGrid.Cols("cvs_cvs_nm").Visible = False                                          'コンビニ等受取コンビニ名
        frgGrid.Cols("cvs_tenpo_cd").Visible = False                                        'コンビニ等受取受取店舗コード
        frgGrid.Cols("cvs_tenpo_nm").Visible = False                                        'コンビニ等受取受取店舗名
        frgGrid.Cols("cvs_ninsho_no").Visible = False                                       'コンビニ等受取認証番号

        'グリッドソート==========================================================================
        If SyukaSakiUser Then
            ' Sort table key example: if m_startMode.ToString returns "2" and SyukaSakiUser is
            ' True, the key is "420107M01P02V01_2_1". The else branch yields "420107M01P02V01_2".
            ' The two login roles therefore use separate keys for each start mode, and the grid's
            ' own Name goes with the key.
            frgGrid.SortByTable("420107M01P02V01_" + m_startMode.ToString + "_1", frgGrid.Name)
        Else
            ' The same prefix and mode value as above, without the "_1" suffix, used when
            ' SyukaSakiUser is False.
            frgGrid.SortByTable("420107M01P02V01_" + m_startMode.ToString, frgGrid.Name)
        End If

        'マッパー
        frgGrid.Cols("haisoyoteitime_kbn").DataMap = fnc.GetComboHash("発送予定時間区分")
        ' yubin_sbt, horei_sbt and motochaku_sbt are not in the hide list above. Their maps
        ' therefore change what the user actually reads: the cell keeps the stored code, and the
        ' grid displays the mapped name.
        frgGrid.Cols("yubin_sbt").DataMap = fnc.GetComboHash("郵便種別")
        frgGrid.Cols("horei_sbt").DataMap = fnc.GetComboHash("保冷種別")
        frgGrid.Cols("motochaku_sbt").DataMap = fnc.GetComboHash("元／着払い種別")
        frgGrid.Cols("daibiki_sbt").DataMap = fnc.GetComboHash("代引種別")
        frgGrid.Cols("kakitome_security_sbt").DataMap = fnc.GetComboHash("書留／セキュリティ／特定記録種別")
        ' print_no is also visible. Its map comes from the service rather than fnc and is
        ' requested with m_startMode, the same mode value that picked the sort key above.
        frgGrid.Cols("print_no").DataMap = service.SelectPrintNoDropDownItemsForGrid(m_startMode)
        ' The same 敬称区分 category feeds the recipient, requester and pickup-location title
        ' columns.
        frgGrid.Cols("todoke_keisho_kbn").DataMap = fnc.GetComboHash("敬称区分")
        frgGrid.Cols("todoke_mail1_sbt").DataMap = fnc.GetComboHash("メール１種別")
        frgGrid.Cols("todoke_mail2_sbt").DataMap = fnc.GetComboHash("メール２種別")
        frgGrid.Cols("todoke_kyokudome_kbn").DataMap = fnc.GetComboHash("局留め区分")
        frgGrid.Cols("todoke_kyokudomemail_kbn").DataMap = fnc.GetComboHash("郵便局留めメール利用区分")
        frgGrid.Cols("todoke_haitatsumail_kbn").DataMap = fnc.GetComboHash("お届け予定メール利用区分")
        frgGrid.Cols("todoke_saihaitatsumail_kbn").DataMap = fnc.GetComboHash("ご不在連絡メール利用区分")
        ' goirai_riyo_doitsu_kbn and goirai_mailriyo_kbn use category names that begin with ご依頼主
        ' and contain a space. The text passed here is what selects the category, not the column
        ' comment.
        frgGrid.Cols("goirai_riyo_doitsu_kbn").DataMap = fnc.GetComboHash("ご依頼主 利用者同一区分")
        frgGrid.Cols("goirai_keisho_kbn").DataMap = fnc.GetComboHash("敬称区分")
        frgGrid.Cols("goirai_mail1_sbt").DataMap = fnc.GetComboHash("メール１種別")
        frgGrid.Cols("goirai_mail2_sbt").DataMap = fnc.GetComboHash("メール２種別")
        frgGrid.Cols("goirai_niokurishiji_kbn").DataMap = fnc.GetComboHash("荷送人指図区分")
        frgGrid.Cols("goirai_todokemail_kbn").DataMap = fnc.GetComboHash("お届け完了メール利用区分")
        frgGrid.Cols("goirai_mailriyo_kbn").DataMap = fnc.GetComboHash("ご依頼主 メール利用区分")
        frgGrid.Cols("syuka_keisho_kbn").DataMap = fnc.GetComboHash("敬称区分")
        frgGrid.Cols("waremono_kbn").DataMap = fnc.GetComboHash("こわれもの区分")
        frgGrid.Cols("namamono_kbn").DataMap = fnc.GetComboHash("なまもの区分")
        frgGrid.Cols("binrui_kbn").DataMap = fnc.GetComboHash("ビン類区分")
        frgGrid.Cols("sakasama_ng_kbn").DataMap = fnc.GetComboHash("逆さま厳禁区分")
        frgGrid.Cols("shitadumi_ng_kbn").DataMap = fnc.GetComboHash("下積み厳禁区分")
        ' size_kbn gets one map built from two categories, 商品サイズ区分 and 商品厚さ区分. A code in this
        ' column can therefore be displayed from either category.
        frgGrid.Cols("size_kbn").DataMap = fnc.GetComboHashFromTwoCodes("商品サイズ区分", "商品厚さ区分")
        frgGrid.Cols("field_yobi05").DataMap = fnc.GetComboHash_CodeNm("重量ゆうパック区分")
        frgGrid.Cols("haitatsushitei_sbt").DataMap = fnc.GetComboHash("速達・配達日指定種別")
        ' haitatsushitei_zon_kbn is visible and takes its map from the two time-slot categories,
        ' through the All variant of the two-code helper rather than GetComboHashFromTwoCodes used
        ' for size_kbn.
        frgGrid.Cols("haitatsushitei_zon_kbn").DataMap = fnc.GetComboHashFromTwoCodesAll("配達時間帯区分", "配達時間帯区分（郵便）")
        frgGrid.Cols("field_yobi03").DataMap = fnc.GetComboHash("定形外郵便物規格設定区分")
        frgGrid.Cols("cvs_hanbetsu_cd").DataMap = fnc.GetComboHash("コンビニ等判別コード")
        frgGrid.Cols("cvs_gyosya_cd").DataMap = fnc.GetComboHash("コンビニ等受取 通販業者コード")
        frgGrid.Cols("cvs_cvs_cd").DataMap = fnc.GetComboHash("コンビニ等受取 コンビニコード")
        frgGrid.Cols("cvs_cvs_nm").DataMap = fnc.GetComboHash("コンビニ等受取 コンビニ名")
        frgGrid.Cols("cvs_tenpo_cd").DataMap = fnc.GetComboHash("コンビニ等受取 店舗コード")
        frgGrid.Cols("cvs_tenpo_nm").DataMap = fnc.GetComboHash("コンビニ等受取 店舗名")
        frgGrid.Cols("cvs_ninsho_no").DataMap = fnc.GetComboHash("コンビニ等受取 認証番号")
        ' The dispatch-method and four ゆうパック discount columns mapped here (this line through
        ' yupack_seisakuwari_kbn) are all hidden above.
        frgGrid.Cols("sashidashi_kbn").DataMap = fnc.GetComboHash("差出方法区分")
        frgGrid.Cols("yupack_oufukuwari_kbn").DataMap = fnc.GetComboHash("ゆうパック往復割引")
        frgGrid.Cols("yupack_fukusuwari_kbn").DataMap = fnc.GetComboHash("ゆうパック複数個割引")
        frgGrid.Cols("yupack_doitsuwari_kbn").DataMap = fnc.GetComboHash("ゆうパック同一割引")
        frgGrid.Cols("yupack_seisakuwari_kbn").DataMap = fnc.GetComboHash("ゆうパック政策運賃割引")
        frgGrid.Cols("setshohin_kbn").DataMap = fnc.GetComboHash("セット商品名ラベル印字区分")
        frgGrid.Cols("kukoriyo_kbn").DataMap = fnc.GetComboHash("空港利用区分")
        frgGrid.Cols("leisure_kbn").DataMap = fnc.GetComboHash("レジャー区分")
        frgGrid.Cols("okurijyo_place_kbn").DataMap = fnc.GetComboHash("送状発行場所区分")
        frgGrid.Cols("saki_okuri_inf_kbn").DataMap = fnc.GetComboHash("出荷先送状発行通知区分")
        frgGrid.Cols("shiten_renkei_kbn").DataMap = fnc.GetComboHash("支店連携区分")
        frgGrid.Cols("daibiki_sokin_kbn").DataMap = fnc.GetComboHash("代引送金方法区分")
        frgGrid.Cols("zip_error_kbn").DataMap = fnc.GetComboHash("郵便番号エラー区分")
        frgGrid.Cols("tokushuyuso_kbn").DataMap = fnc.GetComboHash("特殊輸送区分")
        frgGrid.Cols("shiharai_kbn").DataMap = fnc.GetComboHash("支払方法区分")
        frgGrid.Cols("tokuryokin_sbt").DataMap = fnc.GetComboHash("適用特別料金種別")
        frgGrid.Cols("ryokin_taikei_kbn").DataMap = fnc.GetComboHash("料金体系区分")
        frgGrid.Cols("ryokin_calc_error_kbn").DataMap = fnc.GetComboHash("料金印刷指示区分")
        frgGrid.Cols("shohizei_bear_kbn").DataMap = fnc.GetComboHash("消費税課税負担者区分")
        frgGrid.Cols("shohizei_calc_kbn").DataMap = fnc.GetComboHash("消費税計算区分")
        frgGrid.Cols("hikikaekin_calc_sbt").DataMap = fnc.GetComboHash("引換金計算種別")
        frgGrid.Cols("chitai_kbn").DataMap = fnc.GetComboHash("地帯区分")
        frgGrid.Cols("kofu_sbt").DataMap = fnc.GetComboHash("交付種別")
        ' matome_kessai_sbt is mapped with the 代引まとめ決済種別 category; the column comment in the hide
        ' list reads まとめ決済種別.
        frgGrid.Cols("matome_kessai_sbt").DataMap = fnc.GetComboHash("代引まとめ決済種別")
        frgGrid.Cols("syukkamotosaki_kbn").DataMap = fnc.GetComboHash("出荷元先区分")
        frgGrid.Cols("input_kbn").DataMap = fnc.GetComboHash("入力区分")
        frgGrid.Cols("input_hojo_kbn").DataMap = fnc.GetComboHash("入力補助区分")
        frgGrid.Cols("unchin_siyo_kbn").DataMap = fnc.GetComboHash("運賃使用区分")
        frgGrid.Cols("yumail_spsiyo_kbn").DataMap = fnc.GetComboHash("ゆうメール特別(承認)使用区分")
        frgGrid.Cols("del_kbn").DataMap = fnc.GetComboHash("削除処理区分")
        frgGrid.Cols("daibiki_matome_kbn").DataMap = fnc.GetComboHash("代引まとめ区分")
        frgGrid.Cols("hikikaekin_syuyaku_kbn").DataMap = fnc.GetComboHash("引換金集約")
        frgGrid.Cols("jigyoshoshishobako_kbn").DataMap = fnc.GetComboHash("事業所私書箱区分")

        ' Unlike moto_login_user_nm and saki_login_user_nm, which get dictionaries assembled row
        ' by row below, login_user_id takes whatever map object service.GetUserList returns.
        frgGrid.Cols("login_user_id").DataMap = service.GetUserList()
        '基本的に操作者IDの実態はUser.UserIDであり、UserIDに対応したColumnName("USER_NAME")を表示
        'サービス部より検索処理の呼出し
        'データマップに表示する内容をvalueMember:User.userID  displayMember:user.USER_NAME　の構成として生成する
        '出荷先が不明なため、匿名フラグがTRUEのみ
        Dim dt_Muser As DataTable
        dt_Muser = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070MemberHndlngPlcLnkageDic.GetMotoMemberUserList(True)
        If SyukaSakiUser Then
            ' Both branches pass SyukaSakiUser through to GetBaseMemberUserList, so the rows
            ' behind moto_login_user_nm follow the current login role. The returned table must
            ' expose VALUE_MEMBER and DISPLAY_MEMBER columns for the loop below to read.
            dt_Muser = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070MemberHndlngPlcLnkageDic.GetBaseMemberUserList(SyukaSakiUser)
        Else
            dt_Muser = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070MemberHndlngPlcLnkageDic.GetBaseMemberUserList(SyukaSakiUser)
        End If
        ' Keys come from VALUE_MEMBER with surrounding spaces trimmed. Values come from
        ' DISPLAY_MEMBER untrimmed. A null in either becomes an empty string through the
        ' String.Empty fallback.
        Dim pDictionary_user_m As New Dictionary(Of String, String)
        ' With zero rows the upper bound is -1, so the body never runs and the column receives an
        ' empty dictionary. Dictionary.Add throws on a repeated key. Rows whose VALUE_MEMBER trims
        ' to the same text, such as "U01" and "U01 ", or two null values, stop the method at the
        ' second such row.
        For iRow As Integer = 0 To dt_Muser.Rows.Count - 1
            pDictionary_user_m.Add(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsString(dt_Muser.Rows(iRow)("VALUE_MEMBER"), String.Empty).Trim _
                                  , jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsString(dt_Muser.Rows(iRow)("DISPLAY_MEMBER"), String.Empty))
        Next
        ' The dictionary uses the default ordinal, case-sensitive string comparison. A stored
        ' value displays as a name only when it equals a trimmed key exactly, including letter
        ' case and without padding.
        Me.frgGrid.Cols("moto_login_user_nm").DataMap = pDictionary_user_m

        Dim dt_Musersaki As DataTable
        dt_Musersaki = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070MemberHndlngPlcLnkageDic.GetSakiMemberUserList
        'ログインユーザが出荷先のケースを想定
        If SyukaSakiUser Then
            ' Both branches pass SyukaSakiUser to GetEntryMemberUserList, so the table behind
            ' saki_login_user_nm also follows the login role. It needs the same VALUE_MEMBER and
            ' DISPLAY_MEMBER columns.
            dt_Musersaki = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070MemberHndlngPlcLnkageDic.GetEntryMemberUserList(SyukaSakiUser)
        Else
            dt_Musersaki = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070MemberHndlngPlcLnkageDic.GetEntryMemberUserList(SyukaSakiUser)
        End If
        Dim pDictionary_user_s As New Dictionary(Of String, String)
        ' The same rules apply here as in the moto loop: trimmed keys, untrimmed display values,
        ' nulls turned into empty strings, an exception on a repeated key, and an empty dictionary
        ' when the table has no rows.
        For iRow As Integer = 0 To dt_Musersaki.Rows.Count - 1
            pDictionary_user_s.Add(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsString(dt_Musersaki.Rows(iRow)("VALUE_MEMBER"), String.Empty).Trim _
                             , jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsString(dt_Musersaki.Rows(iRow)("DISPLAY_MEMBER"), String.Empty))

        Next
        ' The saki dictionary is a separate instance from the moto one. The two name columns can
        ' therefore resolve the same key to different names.
        Me.frgGrid.Cols("saki_login_user_nm").DataMap = pDictionary_user_s
        ' tax_rate_kbn is the only column mapped through GetComboHashSorted, with a True flag and
        ' String.Empty as extra arguments, instead of the plain GetComboHash used for the other
        ' code columns.
        frgGrid.Cols("tax_rate_kbn").DataMap = fnc.GetComboHashSorted("消費税率区分", True, String.Empty)

        ' A single variable is reused for all three styles. Each With block finishes configuring
        ' the style just returned by Styles.Add before the variable is pointed at the next one.
        Dim styler As C1.Win.C1FlexGrid.CellStyle

        'いずれも非選択時カーソル（追跡照会リンク）=========================================================================
        '未共有時リンクスタイル(青色/アンダーライン)
        styler = frgGrid.Styles.Add("NewLink")
        ' The names passed to Styles.Add, NewLink, NewLinkH and OldLink, are the keys under which
        ' these styles can later be fetched from frgGrid.Styles. Any code using them must spell
        ' them the same way.
        With styler
            ' New Font(prototype, style) copies the family and size of the grid font as it is at
            ' this moment and sets the style to Underline alone, dropping any bold or italic.
            ' Later changes to frgGrid.Font do not flow into these styles.
            .Font = New Font(frgGrid.Font, FontStyle.Underline)
            .ForeColor = Color.Blue
        End With

        '選択時ヘッダーリンクスタイル(白色/アンダーライン)
        styler = frgGrid.Styles.Add("NewLinkH")
        ' NewLinkH uses the same underlined font as NewLink; only the fore color differs, white
        ' instead of blue.
        With styler
            .Font = New Font(frgGrid.Font, FontStyle.Underline)
            .ForeColor = Color.White
        End With

        '共有済時リンクスタイル(紫/アンダーライン)
        styler = frgGrid.Styles.Add("OldLink")
        ' OldLink again differs from NewLink only in color, purple instead of blue, so that shared
        ' and unshared links can be told apart by color alone.
        With styler
            .Font = New Font(frgGrid.Font, FontStyle.Underline)
            .ForeColor = Color.Purple
        End With


        ' Reads one settings row by a two-part primary key. The result is Nothing when no row
        ' matches, and the check on the next line guards for that case.
        Dim SigStgMst As DataRow = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070SigStgMst.FindByPrimaryKey("67", "1")
        ' When no row is found, HyperLinkUrl and HyperLinkParam are left as they were before this
        ' method ran. No empty default is assigned.
        If Not SigStgMst Is Nothing Then
            ' The URL is constant01 followed directly by constant02, with no separator added. For
            ' example, "abc" and a null constant02 give "abc", because the null becomes an empty
            ' string.
            HyperLinkUrl = jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsString(SigStgMst("constant01"), String.Empty) _
                      & jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsString(SigStgMst("constant02"), String.Empty)
            ' The parameter comes from constant03 alone and is kept in its own field rather than
            ' appended to HyperLinkUrl, so any code that builds a link must combine the two
            ' itself.
            HyperLinkParam = jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsString(SigStgMst("constant03"), String.Empty)
        End If


        '追跡なしの時カーソル制御 マウス関連
        AddHandler frgGrid.MouseMove, AddressOf frgGrid_MouseMove
        '追跡なしの時カーソル制御 ダブルクリック関連
        AddHandler frgGrid.MouseDoubleClick, AddressOf frgGrid_TrackingNoDoubleClick
        'マウスがエリアから外れたとき
        AddHandler frgGrid.MouseLeave, AddressOf frgGrid_MouseLeave

        '追跡なしの時カーソル制御
        frgGrid.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        ' DrawMode is switched to OwnerDraw before frgGrid_OwnerDrawCell is attached; in that mode
        ' the grid raises OwnerDrawCell while painting cells. All handlers here are attached after
        ' HyperLinkUrl, HyperLinkParam and the link styles are set, so those are in place by the
        ' time any of these events fire.
        AddHandler frgGrid.OwnerDrawCell, AddressOf frgGrid_OwnerDrawCell

    End Sub
#End Region

End Class
