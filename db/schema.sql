-- 発送履歴（420107M01P02V01）のデータベース定義（PostgreSQL 15）。
-- 引用符なしの名前（PostgreSQL では小文字）。
-- 桁揃えの ID 列は char(n)（会員 8、端末 4、グループ/ユーザー 30）。空のデータベースに一度だけ流す。

-- 送り状ヘッダー①: 追跡単位の宛先・依頼主・出荷元の情報
CREATE TABLE T070DpcPlnTrxHer_1 (
  com_member_id char(8), com_pc_id char(4), login_group_id char(30), login_user_id char(30),
  kanri_no varchar(24), meisai_no varchar(4), meisai_eda_no varchar(4),
  uketsuke_ymd varchar(8), haisoyoteitime_kbn varchar(2), okyakusama_kanri_no varchar(15),
  daihyo_tsuiseki_no varchar(20), todoke_kokyaku_key_cd varchar(15), todoke_kokyakukana1_kn varchar(60),
  todoke_kokyakukana2_kn varchar(60), todoke_keisho_kbn varchar(1), todoke_mail1_adr varchar(100),
  todoke_mail1_sbt varchar(1), todoke_mail2_adr varchar(100), todoke_mail2_sbt varchar(1),
  todoke_kyokudome_kbn varchar(1), todoke_kyokudome_zip varchar(8), todoke_kyokudomemail_kbn varchar(1),
  todoke_haitatsumail_kbn varchar(1), todoke_saihaitatsumail_kbn varchar(1), todoke_kokyaku_jis varchar(11),
  todoke_customerbar_cd varchar(20), syuka_iraisaki_tensho_cd varchar(15), lin_shop_nm varchar(100),
  syuka_kokyaku_zip varchar(8), syuka_kokyaku_adr1 varchar(50), syuka_kokyaku_adr2 varchar(50),
  syuka_kokyaku_adr3 varchar(50), syuka_kokyaku1_nm varchar(50), syuka_kokyaku2_nm varchar(50),
  syuka_kokyakukana1_kn varchar(60), syuka_kokyakukana2_kn varchar(60), syuka_keisho_kbn varchar(1),
  syuka_kokyaku_tel varchar(20), syuka_kokyaku_jis varchar(11), goirai_kokyaku_key_cd varchar(15),
  goirai_riyo_doitsu_kbn varchar(1), goirai_kokyaku_zip varchar(8), goirai_kokyaku_adr1 varchar(50),
  goirai_kokyaku_adr2 varchar(50), goirai_kokyaku_adr3 varchar(50), goirai_kokyakukana1_kn varchar(60),
  goirai_kokyakukana2_kn varchar(60), goirai_keisho_kbn varchar(1), goirai_kokyaku_tel varchar(20),
  goirai_mail1_adr varchar(100), goirai_mail1_sbt varchar(1), goirai_mail2_adr varchar(100),
  goirai_mail2_sbt varchar(1), goirai_niokurishiji_kbn varchar(1), goirai_todokemail_kbn varchar(1),
  goirai_kokyaku_jis varchar(11), goirai_customerbar_cd varchar(20), goirai_mailriyo_kbn varchar(1),
  jyuchu_no varchar(10), syukka_kigen_ymd varchar(8), tochaku_kigen_ymd varchar(8), play_ymd varchar(8),
  fukurosyuka_ymd varchar(8), syuyaku_kanri_no varchar(100), todoke_group_cd varchar(15),
  todoke_group_bat_no varchar(100), sashidashi_zip varchar(8), input_kbn varchar(1), input_hojo_kbn varchar(1),
  print_no varchar(20), tsuiseki_no varchar(20), haisoyoteidd_ymd varchar(8), hassou_ymd varchar(8),
  todoke_kokyaku_zip varchar(8), todoke_kokyaku_adr1 varchar(50), todoke_kokyaku_adr2 varchar(50),
  todoke_kokyaku_adr3 varchar(50), todoke_kokyaku1_nm varchar(50), todoke_kokyaku2_nm varchar(50),
  todoke_kokyaku_tel varchar(20), goirai_kokyaku1_nm varchar(50), goirai_kokyaku2_nm varchar(50),
  haitatsushitei_ymd varchar(8), goirai_todokehagaki_kbn varchar(1), todoke_kyokudome_shiten_nm varchar(100),
  todoke_kyokudome_adr varchar(100), syuka_renkei_kbn varchar(1),
  PRIMARY KEY (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no, meisai_eda_no)
);

-- 送り状ヘッダー②: 出荷元/出荷先会員と送り状の指定・区分
CREATE TABLE T070DpcPlnTrxHer_2 (
  com_member_id char(8), com_pc_id char(4), login_group_id char(30), login_user_id char(30),
  kanri_no varchar(24), meisai_no varchar(4), meisai_eda_no varchar(4),
  daibiki_sbt varchar(1), kakitome_security_sbt varchar(1), haitatsu_zon_shiteiyubin_sbt varchar(1),
  size_kbn varchar(4), okurijyo_place_kbn varchar(1), saki_com_member_id char(8), saki_com_pc_id char(4),
  saki_login_group_id char(30), saki_login_user_id char(30), saki_login_group_nm varchar(70),
  saki_login_user_nm varchar(100), saki_zip varchar(8), saki_tel varchar(15), saki_jis varchar(11),
  saki_adr_banchi varchar(50), saki_adr_gou varchar(50), saki_adr_biru varchar(50),
  saki_okuri_inf_kbn varchar(1), saki_okuri_inf_mail_adr varchar(100), moto_commember_id char(8),
  moto_pc_id char(4), moto_login_group_id char(30), moto_login_user_id char(30),
  moto_login_group_nm varchar(70), moto_login_user_nm varchar(100), moto_zip varchar(8), moto_tel varchar(20),
  moto_jis varchar(11), moto_adr_banchi varchar(50), moto_adr_gou varchar(50), moto_adr_biru varchar(50),
  field_yobi07 varchar(100), waremono_kbn varchar(1), namamono_kbn varchar(1), binrui_kbn varchar(1),
  sakasama_ng_kbn varchar(1), shitadumi_ng_kbn varchar(1), shohin_jyuryo_amn numeric(9),
  shikii_jyuryo numeric(9), field_yobi05 varchar(1), haitatsushitei_sbt varchar(1),
  haitatsushitei_yobi_sbt varchar(1), sashidashi_kbn varchar(1), yupack_oufukuwari_kbn varchar(1),
  yupack_fukusuwari_kbn varchar(1), yupack_doitsuwari_kbn varchar(1), yupack_seisakuwari_kbn varchar(1),
  setshohin_cd varchar(20), setshohin_kbn varchar(1), yuso_kosu numeric(9), yuso_kosu_eda_no numeric(9),
  yuso_kosu_syuyaku_no varchar(100), daibiki_matome_kbn varchar(1), hikikaekin_syuyaku_kbn varchar(1),
  daibiki_sokin_kbn varchar(1), kiji1_nm varchar(50), kiji2_nm varchar(50), free_biko01 varchar(50),
  free_biko02 varchar(50), free_biko03 varchar(50), free_biko04 varchar(50), free_biko05 varchar(50),
  free_biko06 varchar(50), free_biko07 varchar(50), free_biko08 varchar(50), free_biko09 varchar(50),
  free_biko10 varchar(50), kukoriyo_kbn varchar(1), kokusya_nm varchar(20), riyobin_nm varchar(20),
  leisure_kbn varchar(1), play_hh varchar(2), shiwake_no varchar(7), haiten_cd varchar(6),
  kanyusya_nm varchar(100), furikae_account varchar(14), sogo_account varchar(14), shiten_renkei_kbn varchar(1),
  zip_error_kbn varchar(1), comgyoshu_kbn varchar(2), kamotsushohin_cd varchar(3), tokushuyuso_kbn varchar(1),
  jigyoshoshishobako_kbn varchar(1), chakuunchin_cd varchar(2), shiharai_kbn varchar(1),
  tokuryokin_sbt varchar(1), ryokin_taikei_kbn varchar(1), ryokin_calc_kbn varchar(1),
  ryokin_calc_error_kbn varchar(1), shohizei_bear_kbn varchar(1), shohizei_calc_kbn varchar(1),
  hikikaekin_calc_sbt varchar(1), sashidashi_ken_jis varchar(2), sashidashi_shiku_jis varchar(3),
  chitai_kbn varchar(1), kofu_sbt varchar(1), juryosyo_id varchar(100), syukkamotosaki_kbn varchar(1),
  unchin_siyo_kbn varchar(1), yumail_spsiyo_kbn varchar(1), field_yobi03 varchar(100),
  cvs_hanbetsu_cd varchar(100), cvs_gyosya_cd varchar(100), cvs_cvs_cd varchar(100), cvs_cvs_nm varchar(100),
  cvs_tenpo_cd varchar(100), cvs_tenpo_nm varchar(100), cvs_ninsho_no varchar(100), yubin_sbt varchar(1),
  horei_sbt varchar(1), motochaku_sbt varchar(1), haitatsushitei_zon_kbn varchar(2), over_25kg_kbn varchar(1),
  yupack_suryowari_kbn varchar(1),
  PRIMARY KEY (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no, meisai_eda_no)
);

-- 送り状ヘッダー③: 金額・処理日付・状態・削除区分
CREATE TABLE T070DpcPlnTrxHer_3 (
  com_member_id char(8), com_pc_id char(4), login_group_id char(30), login_user_id char(30),
  kanri_no varchar(24), meisai_no varchar(4), meisai_eda_no varchar(4),
  songaiyosyo_amn numeric(9), sou_kosu numeric(9), daibiki_shinakazei_kingaku numeric(9),
  daibiki_shinainshizei_kingaku numeric(9), daibiki_shinasokin_amn numeric(9), club_honsu numeric(9),
  unchin_amn numeric(9), fukurounchin_amn numeric(9), kihonryokin_amn numeric(9), warimashi_amn numeric(9),
  sokutatsushitei_amn numeric(9), horei_amn numeric(9), waribiki_amn numeric(9), yuubinsyokei_amn numeric(9),
  kakitome_amn numeric(9), shizai_amn numeric(9), daibiki_hikikae_amn numeric(9), chosei_amn numeric(9),
  sonota_amn numeric(9), unchinshohizei_amn numeric(9), ryosyu_amn numeric(9), tomeoki_kikan numeric(9),
  torikomi_ymd timestamp(3), saki_renkeijushin_ymd timestamp(3), saki_renkeisoshin_ymd timestamp(3),
  haikan_sagyo_ymd timestamp(3), toroku_ymd timestamp(3), koshin_ymd timestamp(3), syori_no varchar(9),
  nimotsu_amn numeric(9), ryokin_sizeorjyuryo numeric(9), matome_sokin_amn numeric(9),
  matome_sokin_kingaku numeric(9), matome_kakikomi_ymd varchar(8), matome_nyukin_ymd varchar(8),
  matome_keiri_ymd varchar(8), matome_kessai_sbt varchar(1), syuyaku_ymd timestamp(3),
  hikaeprint_ymd timestamp(3), yoyakumake_ymd timestamp(3), khikiukemake_ymd timestamp(3),
  tsuiseki_no_ymd timestamp(3), unchincalc_ymd timestamp(3), todoke_mailmake_ymd timestamp(3),
  goirai_mailsoshin_ymd timestamp(3), sashidashiprint_ymd timestamp(3), juryosyoprint_ymd timestamp(3),
  oguchifdmake_ymd timestamp(3), okuripreprint_ymd timestamp(3), khikiuke_sagyo_ymd timestamp(3),
  jiko_sagyo_ymd timestamp(3), hai_statussyuyaku_cd varchar(2), hai_statusmeisai_cd varchar(4),
  trans_sokosu_suryo numeric(9), trans_fukusuko_suryo numeric(9), trans_daibiki_shinadai_kingaku numeric(9),
  trans_daibiki_shinashohizei_kingaku numeric(9), trans_kamotsu_amn numeric(9), trans_shohin_jyuryo numeric(9),
  trans_shikii_jyuryo numeric(9), trans_songaiyosyo_amn numeric(9), del_kbn varchar(1),
  matome_shinadai_kingaku numeric(9), matome_shinashohizei_kingaku numeric(9),
  matome_shinainshizei_kingaku numeric(9), matome_shinakazei_kingaku numeric(9),
  daibiki_shinadai_kingaku numeric(9), daibiki_shinashohizei_kingaku numeric(9),
  daibiki_shinasokin_kingaku numeric(9), okuriprint_ymd timestamp(3), daibikisokin_sagyo_ymd timestamp(3),
  PRIMARY KEY (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no, meisai_eda_no)
);

-- 送り状明細（内容品）: 管理番号ごとの品名行
CREATE TABLE T070DpcPlnTrxBDw (
  com_member_id char(8), com_pc_id char(4), login_group_id char(30), login_user_id char(30),
  kanri_no varchar(24), shohin_seq integer, shohin_cd varchar(20), shohin_nm varchar(100),
  shohin_suryo numeric(9), tax_rate_kbn varchar(1),
  PRIMARY KEY (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, shohin_seq)
);

-- 利用者ログインマスタ
CREATE TABLE T070UsrLinMst (
  com_member_id char(8), com_pc_id char(4), login_group_id char(30), login_user_id char(30),
  login_user_name varchar(60), del_kbn varchar(1), tsuiseki_no_torikomi_flg varchar(1), e_mail varchar(100),
  PRIMARY KEY (com_member_id, com_pc_id, login_group_id, login_user_id)
);

-- 作業用テーブル（端末・処理ごとの管理番号一覧）
CREATE TABLE T070WrkTblFwdDat (
  machine_id varchar(64), process_id varchar(30), sort_seq integer, value01 varchar(100),
  PRIMARY KEY (machine_id, process_id, sort_seq)
);

-- 送り状ラベル設定マスタ（syuka_kbn = '1' は出荷画面で使う印字No）
CREATE TABLE T070PrtLblCnfMst (
  comprint_no varchar(20), comprint_eda_no varchar(4), RcdAplSttYmd varchar(8), RcdAplTmtYmd varchar(8),
  use_kbn varchar(1), syuka_kbn varchar(1), yobi9_kbn varchar(1), convenience_uketori_kbn varchar(1),
  PRIMARY KEY (comprint_no, comprint_eda_no)
);

-- 帳票定義マスタ（印字Noの名称）
CREATE TABLE T070DefLdgShtMst (
  comprint_no varchar(20), report_type_nm text,
  PRIMARY KEY (comprint_no)
);

-- メール文面マスタ
CREATE TABLE T070MstMailText (
  com_member_id char(8), com_pc_id char(4), login_user_id char(30),
  mail_address_to varchar(1), mail_address_cc varchar(1), mail_address_bcc varchar(1),
  mail_address_to_free varchar(256), mail_address_cc_free varchar(256), mail_address_bcc_free varchar(256),
  mail_subject_direct_sbt varchar(1), mail_body_direct_sbt varchar(1),
  mail_subject_keisho varchar(2), mail_body_keisho varchar(2),
  mail_subject_memo1 varchar(100), mail_subject_memo2 varchar(100),
  mail_body_prefix text, mail_body_text text, mail_body_suffix text,
  MAIL_BODY_TEXT01 varchar(100), MAIL_BODY_TEXT02 varchar(100), MAIL_BODY_TEXT03 varchar(100),
  MAIL_BODY_TEXT04 varchar(100), MAIL_BODY_TEXT05 varchar(100), MAIL_BODY_TEXT06 varchar(100),
  MAIL_BODY_TEXT07 varchar(100), MAIL_BODY_TEXT08 varchar(100), MAIL_BODY_TEXT09 varchar(100),
  MAIL_BODY_TEXT10 varchar(100),
  MAIL_BODY_COMBO01 varchar(2), MAIL_BODY_COMBO02 varchar(2), MAIL_BODY_COMBO03 varchar(2),
  MAIL_BODY_COMBO04 varchar(2), MAIL_BODY_COMBO05 varchar(2), MAIL_BODY_COMBO06 varchar(2),
  MAIL_BODY_COMBO07 varchar(2), MAIL_BODY_COMBO08 varchar(2), MAIL_BODY_COMBO09 varchar(2),
  MAIL_BODY_COMBO10 varchar(2),
  PRIMARY KEY (com_member_id, com_pc_id, login_user_id)
);

-- 会員別利用者辞書（適用期間は yyyymmdd の数値）
CREATE TABLE T070MemberLinDic (
  com_member_id char(8), com_pc_id char(4), login_user_id char(30), far_mot_cd varchar(10),
  apl_stt_ymd numeric(8), apl_tmt_ymd numeric(8), siten_ren_kahi_kbn varchar(1),
  PRIMARY KEY (com_member_id, com_pc_id, login_user_id, apl_stt_ymd)
);

-- 会員別運賃商品辞書
CREATE TABLE T070MemberFarPdtDic (
  com_member_id char(8), com_pc_id char(4), far_mot_cd varchar(10),
  apl_stt_ymd numeric(8), apl_tmt_ymd numeric(8), shinnsei098 varchar(1),
  ent_cod varchar(10), bes_cod varchar(10), dep001_cod varchar(10), dep002_cod varchar(10),
  kamotsu_shohin_cd varchar(3), daibiki_kbn varchar(1),
  PRIMARY KEY (com_member_id, com_pc_id, far_mot_cd, apl_stt_ymd)
);

-- 会員取扱場所連携辞書（com_* = 出荷先、syu_* = 出荷元）
CREATE TABLE T070MemberHndlngPlcLnkageDic (
  com_member_id char(8), com_pc_id char(4), login_user_id char(30),
  syu_com_member_id char(8), syu_com_pc_id char(4), syu_login_user_id char(30),
  apl_stt_ymd numeric(8), apl_tmt_ymd numeric(8),
  PRIMARY KEY (com_member_id, com_pc_id, login_user_id, syu_com_member_id, syu_com_pc_id, syu_login_user_id,
               apl_stt_ymd)
);

-- システム設定マスタ（sig_kbn = 種別: 34 配達状況、65 厚さ、67 追跡URL、70 監視間隔）
CREATE TABLE T070SigStgMst (
  sig_kbn varchar(2), code_no varchar(10),
  constant01 varchar(200), constant02 varchar(200), constant03 varchar(200),
  PRIMARY KEY (sig_kbn, code_no)
);

-- コードマスタ（code_kbn_nm = 日本語のコード区分名）
CREATE TABLE T070CodMst (
  code_kbn_nm varchar(60), code_no varchar(10), code_nm varchar(60), code_ryaku_nm varchar(30),
  sort_no integer, del_kbn varchar(1),
  PRIMARY KEY (code_kbn_nm, code_no)
);

-- 会員辞書（env_kbn = '0' が本番環境）
CREATE TABLE T070MemberDic (
  com_member_id char(8), com_pc_id char(4), com_member_nm varchar(60),
  env_kbn varchar(1), acd_status_lbk_xst varchar(1),
  PRIMARY KEY (com_member_id, com_pc_id)
);

-- 会員別運賃辞書
CREATE TABLE T070MemberFarDic (
  com_member_id char(8), com_pc_id char(4), LbrCorCod varchar(10), LbrOBsCod varchar(10),
  optfix_dat_kbn varchar(1),
  PRIMARY KEY (com_member_id, com_pc_id)
);

-- 会員別支店・営業所連携辞書
CREATE TABLE T070MemberBchShpLnkageDic (
  com_member_id char(8), com_pc_id char(4), login_user_id char(30), shop_cop_cd varchar(10), shop_cd varchar(10),
  ent_cod varchar(10), bes_cod varchar(10), dep001_cod varchar(10), dep002_cod varchar(10),
  PRIMARY KEY (com_member_id, com_pc_id, login_user_id, shop_cop_cd, shop_cd)
);

-- 排他制御（ロック）レコード: プログラム・処理区分ごとの管理番号範囲と保持者
CREATE TABLE T070XclCtl (
  pg_id varchar(20), lock_kbn varchar(2), lock_mode varchar(2), key_from varchar(24), key_to varchar(24),
  machine_id varchar(64), login_user_id char(30), lock_ymd timestamp(3),
  PRIMARY KEY (pg_id, lock_kbn, key_from)
);

-- 画面のトグル（折りたたみ）状態
CREATE TABLE T070WrkToggleState (
  form_id varchar(30), control_name varchar(60), toggle_state varchar(1),
  PRIMARY KEY (form_id, control_name)
);

-- グリッドの列レイアウト（FlexGridEx.SortByTable）
CREATE TABLE T070WrkColumnState (
  form_name varchar(60), grid_name varchar(60), col_name varchar(100), col_order int, visible_flg char(1),
  PRIMARY KEY (form_name, grid_name, col_name)
);

-- お届け先グループマスタ
CREATE TABLE T070GrpDlivryPlcMst (
  com_member_id char(8), login_group_id char(30), todoke_group_cd varchar(15), todoke_group_nm varchar(60),
  PRIMARY KEY (com_member_id, login_group_id, todoke_group_cd)
);

-- 顧客マスタ（kokyaku_kbn = '2' はお届け先）
CREATE TABLE T070CliMst (
  login_group_id char(30), login_user_id char(30), kokyaku_kbn varchar(1), kokyaku_key_cd varchar(15),
  kokyaku1_nm varchar(50), kokyaku2_nm varchar(50), kokyakukana1_kn varchar(60), kokyakukana2_kn varchar(60),
  keisho_kbn varchar(1), zip varchar(8), adr1 varchar(50), adr2 varchar(50), adr3 varchar(50), tel varchar(20),
  mail1_adr varchar(100), mail2_adr varchar(100), kokyaku_jis varchar(11), customerbar_cd varchar(20),
  koshin_ymd timestamp(3),
  PRIMARY KEY (login_group_id, login_user_id, kokyaku_kbn, kokyaku_key_cd)
);

-- 追跡番号範囲（署名コード）
CREATE TABLE T040MTrcNoRangeSymCpy (
  TrcNumSttNum varchar(20), TrcNumEndNum varchar(20), TrcNumIdentyCod varchar(4),
  PRIMARY KEY (TrcNumSttNum)
);

-- 事業所
CREATE TABLE T021Office (
  CorCod varchar(10), OBsCod varchar(10), AllPfcCod varchar(2), CtyDivWadTwnVlgCod varchar(3),
  PRIMARY KEY (CorCod, OBsCod)
);

-- 郵便番号一覧（BEsPrvMilBoxDiv = 事業所・私書箱区分、AdrNam = 住所名称、JisCod = JIS 住所コード 11 桁）
CREATE TABLE T021PostalCodeList (
  zip varchar(8), BEsPrvMilBoxDiv varchar(1), AdrNam varchar(100), JisCod varchar(11),
  PRIMARY KEY (zip)
);
