-- Stand-in for the center server behind Z02I01V01.CenterServiceAction: its own store (tables center_*), read and
-- written only by stubs/CenterServer.vb. Loaded by stubs/start-db.sh after db/schema.sql.

-- 出荷先連携：出荷元から受けた発行（del_kbn '0'、送り状は DataSet の XML）と取消（'1'）、出荷先の発行結果
CREATE TABLE center_renkei (
  moto_member_id varchar(8), moto_pc_id varchar(4), kanri_no varchar(24),
  saki_member_id varchar(8), saki_pc_id varchar(4), saki_user_id varchar(30),
  del_kbn varchar(1), shipment text, moto_send_ymd timestamp(3), saki_recv_ymd timestamp(3),
  okuriprint_ymd timestamp(3), tsuiseki_no varchar(20), saki_send_ymd timestamp(3), moto_recv_ymd timestamp(3),
  PRIMARY KEY (moto_member_id, moto_pc_id, kanri_no)
);

-- 仮引受：受けた送り状（送信区分ごと）
CREATE TABLE center_kari_hikiuke (
  send_kbn varchar(2), member_id varchar(8), pc_id varchar(4), login_user_id varchar(30), program_id varchar(30),
  kanri_no varchar(24), tsuiseki_no varchar(20), send_ymd timestamp(3)
);

-- 配達状況：郵便の業務が追跡番号ごとに記録する状態（状態コード 4 桁と取扱日時）
CREATE TABLE center_haitatsu (
  tsuiseki_no varchar(20), status_cd varchar(4), handling_ymd timestamp(3)
);
