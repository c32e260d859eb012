-- Sample data for the logged-in member M000000001 (PC 01, group G01, user user01, machine
-- MACHINE01): its settings, offices, contracts, label types and shipments. Load after
-- schema.sql and master.sql.

-- Member settings: any size may be chosen, frozen parcels allowed.
INSERT INTO T070MemberFarDic (com_member_id, opt_fix_dat_kbn, FrzUtlPbyFlg) VALUES
('M000000001', '0', '1');

-- The PC and user are linked directly to the Shinjuku branch.
INSERT INTO T070MemberLinDic (com_member_id, com_pc_id, login_user_id, siten_ren_kahi_kbn, lin_shop_cop_cd, lin_shop_cd) VALUES
('M000000001', '01', 'user01', '1', '13', '13104');

INSERT INTO T070PodStg (com_member_id, com_pc_id, login_user_id, hasso_kbn) VALUES
('M000000001', '01', 'user01', '0');

-- Offices: the member's office, a branch, and the office in charge nationwide of both.
INSERT INTO T021Office (LbrCorCod, LbrOBsCod, OfcNm, AllPfcCod, CtyDivWadTwnVlgCod, kamotsu_shohin_cd, nikkei_syukei_cd, InChrgCorCod, InChrgOBsCod) VALUES
('13', '13101', '東京中央郵便局', '13', '13101', '01', '1', '13', '13100'),
('13', '13104', '新宿郵便局', '13', '13104', '01', '1', '13', '13100'),
('13', '13100', '東京支社', '13', '13101', '01', '1', NULL, NULL);

-- The member's contracts, one per mail type, all with the Tokyo central office. YuPacket (9)
-- is contracted for delivery kind 0 only; types 7 and 8 for kind 3 (域内特例).
INSERT INTO T021TransmitData (com_member_id, yubin_sbt, haitatsushitei_sbt, daibiki_kahi_kbn, syukka_kahi_kbn, fd_LbrCorCod, fd_LbrOBsCod, fpd_ent_cod, fpd_bes_cod, fpd_dep001_cod, fpd_dep002_cod, fpd_shinnsei098) VALUES
('M000000001', '0', NULL, '1', '1', '13', '13101', 'E000000001', 'B0001', 'D001', 'D002', '1'),
('M000000001', '1', NULL, '0', '1', '13', '13101', 'E000000001', 'B0001', 'D001', 'D002', '1'),
('M000000001', '2', NULL, '0', '1', '13', '13101', 'E000000001', 'B0001', 'D001', 'D002', '1'),
('M000000001', '3', NULL, '1', '1', '13', '13101', 'E000000001', 'B0001', 'D001', 'D002', '1'),
('M000000001', '5', NULL, '0', '1', '13', '13101', 'E000000001', 'B0001', 'D001', 'D002', '1'),
('M000000001', '7', '3', '0', '1', '13', '13101', 'E000000001', 'B0001', 'D001', 'D002', '1'),
('M000000001', '8', '3', '0', '1', '13', '13101', 'E000000001', 'B0001', 'D001', 'D002', '1'),
('M000000001', '9', '0', '0', '1', '13', '13101', 'E000000001', 'B0001', 'D001', 'D002', '1'),
-- The branch's contract for YuPack.
('M000000001', '0', NULL, '1', '1', '13', '13104', 'E000000002', 'B0002', 'D011', 'D012', '1');

-- Label types of the user. YP01 has an older version (eda 1) and the current one (eda 2).
-- CV01 is a convenience-store pick-up label and is never offered for a bulk change.
INSERT INTO T070PrtLblCnfMst (com_member_id, com_pc_id, login_group_id, login_user_id, comprint_no, comprint_eda_no, report_type_nm, yubin_sbt, daibiki_sbt, kakitome_security_sbt, horei_sbt, convenience_uketori_kbn, ittai_picking_kbn, ittai_paid_kbn, shiteibasyo_direct_kbn, yupac_kuko_shitei_kbn, yupac_golf_shitei_kbn, yupac_ski_shitei_kbn, yupac_ofuku_shitei_kbn, yupac_hagaki_shitei_kbn, fuka_service_kbn, yobi9_kbn) VALUES
('M000000001', '01', 'G01', 'user01', 'YP01', 1, 'ゆうパック（元払）旧', '0', '0', NULL, NULL, '0', '0', '0', '1', '0', '0', '0', '0', '1', '1', '0'),
('M000000001', '01', 'G01', 'user01', 'YP01', 2, 'ゆうパック（元払）', '0', '0', NULL, NULL, '0', '0', '0', '1', '0', '0', '0', '0', '1', '1', '0'),
('M000000001', '01', 'G01', 'user01', 'YP02', 1, 'ゆうパック（代引）', '0', '1', NULL, NULL, '0', '0', '0', '1', '0', '0', '0', '0', '1', '1', '0'),
('M000000001', '01', 'G01', 'user01', 'YP03', 1, 'ゆうパック（セキュリティ）', '0', '0', '2', NULL, '0', '0', '0', '1', '0', '0', '0', '0', '1', '1', '0'),
('M000000001', '01', 'G01', 'user01', 'YPKT', 1, 'ゆうパケット（ゆうパック送り状）', '0', '0', NULL, '0', '0', '0', '0', '1', '0', '0', '0', '0', '1', '1', '0'),
('M000000001', '01', 'G01', 'user01', 'CV01', 1, 'ゆうパック（コンビニ受取）', '0', '0', NULL, NULL, '1', '0', '0', '1', '0', '0', '0', '0', '1', '1', '0'),
('M000000001', '01', 'G01', 'user01', 'SL01', 1, 'スマートレター', '1', NULL, NULL, NULL, '0', '0', '0', '1', '0', '0', '0', '0', '1', '1', '0'),
('M000000001', '01', 'G01', 'user01', 'TG01', 1, '定形外郵便', '3', NULL, NULL, NULL, '0', '0', '0', '1', '0', '0', '0', '0', '1', '1', '0'),
('M000000001', '01', 'G01', 'user01', 'SK01', 1, '速達郵便物', '7', NULL, NULL, NULL, '0', '0', '0', '1', '0', '0', '0', '0', '1', '1', '0'),
('M000000001', '01', 'G01', 'user01', 'PK01', 1, 'ゆうパケット', '9', '0', '0', NULL, '0', '0', '0', '1', '0', '0', '0', '0', '1', '1', '0');

-- Shipments: four YuPack parcels (registered for the bulk change below), two mail items and one
-- YuPacket (not registered).
INSERT INTO T070DpcPlnTrxHer_1 (kanri_no, com_member_id, com_pc_id, login_group_id, login_user_id, input_kbn, yubin_sbt, motochaku_sbt, daibiki_sbt, kakitome_security_sbt, horei_sbt, print_no, haitatsu_zon_shiteiyubin_sbt, tsuiseki_no, haisoyoteidd_ymd, syukka_kigen_ymd, tochaku_kigen_ymd, fukurosyuka_ymd, kukoriyo_kbn, leisure_kbn, todoke_haitatsumail_kbn, todoke_saihaitatsumail_kbn, todoke_kyokudomemail_kbn, goirai_todokehagaki_kbn, goirai_todokemail_kbn, todoke_kokyaku1_nm, todoke_kokyaku2_nm, todoke_kokyaku_zip, todoke_kokyaku_adr1, todoke_kokyaku_adr2, todoke_kokyaku_adr3, todoke_kokyaku_tel, todoke_mail1_adr, goirai_kokyaku1_nm, goirai_kokyaku2_nm, goirai_kokyaku_zip, goirai_kokyaku_adr1, goirai_kokyaku_adr2, goirai_kokyaku_adr3, goirai_mail1_adr, field_yobi03, field_yobi05) VALUES
('100000000001', 'M000000001', '01', 'G01', 'user01', '3', '0', '0', '0', '0', '0', 'YP01', NULL, NULL, NULL, NULL, NULL, NULL, '0', '0', '0', '0', '0', '0', '0', '佐藤 一郎', '', '1000005', '東京都千代田区丸の内', '1-1-1', '丸の内ビル10階', '03-1111-2222', NULL, '株式会社ペルローラ', '出荷センター', '1600022', '東京都新宿区新宿', '3-1-1', '新宿ビル5階', NULL, '0', '0'),
('100000000002', 'M000000001', '01', 'G01', 'user01', '3', '0', '0', '0', '0', '1', 'YP01', NULL, NULL, NULL, NULL, NULL, NULL, '0', '0', '0', '0', '0', '0', '0', '鈴木 花子', '', '5300001', '大阪府大阪市北区梅田', '1-2-3', '梅田ハイツ201', '06-3333-4444', NULL, '株式会社ペルローラ', '出荷センター', '1600022', '東京都新宿区新宿', '3-1-1', '新宿ビル5階', NULL, '0', '0'),
('100000000003', 'M000000001', '01', 'G01', 'user01', '3', '0', '0', '0', '0', '0', 'YP01', NULL, NULL, NULL, NULL, NULL, NULL, '0', '0', '0', '0', '0', '0', '0', '高橋 健', '', '0600001', '北海道札幌市中央区北一条西', '4-1', 'サッポロタワー3階', '011-555-6666', NULL, '株式会社ペルローラ', '出荷センター', '1600022', '東京都新宿区新宿', '3-1-1', '新宿ビル5階', NULL, '0', '0'),
('100000000004', 'M000000001', '01', 'G01', 'user01', '3', '0', '0', '0', '0', '1', 'YP01', NULL, NULL, NULL, NULL, NULL, NULL, '0', '0', '0', '0', '0', '0', '0', '田中 美咲', '', '8120011', '福岡県福岡市博多区博多駅前', '2-5-8', '博多駅前ビル7階', '092-777-8888', NULL, '株式会社ペルローラ', '出荷センター', '1600022', '東京都新宿区新宿', '3-1-1', '新宿ビル5階', NULL, '0', '0'),
('100000000005', 'M000000001', '01', 'G01', 'user01', '4', '3', '0', '0', '0', '0', 'TG01', '0', NULL, NULL, NULL, NULL, NULL, '0', '0', '0', '0', '0', '0', '0', '伊藤 誠', '', '1000005', '東京都千代田区丸の内', '2-4-1', '丸の内センター12階', '03-2222-3333', NULL, '株式会社ペルローラ', '出荷センター', '1600022', '東京都新宿区新宿', '3-1-1', '新宿ビル5階', NULL, '0', '0'),
('100000000006', 'M000000001', '01', 'G01', 'user01', '4', '3', '0', '0', '0', '0', 'TG01', '0', NULL, NULL, NULL, NULL, NULL, '0', '0', '0', '0', '0', '0', '0', '渡辺 直子', '', '5300001', '大阪府大阪市北区梅田', '3-1-1', '梅田スクエア8階', '06-5555-6666', NULL, '株式会社ペルローラ', '出荷センター', '1600022', '東京都新宿区新宿', '3-1-1', '新宿ビル5階', NULL, '0', '0'),
('100000000007', 'M000000001', '01', 'G01', 'user01', '4', '9', '0', '0', '0', '0', 'PK01', '0', NULL, NULL, NULL, NULL, NULL, '0', '0', '0', '0', '0', '0', '0', '山本 大輔', '', '8120011', '福岡県福岡市博多区博多駅前', '1-1-1', '博多センタービル4階', '092-111-2222', NULL, '株式会社ペルローラ', '出荷センター', '1600022', '東京都新宿区新宿', '3-1-1', '新宿ビル5階', NULL, '0', '0');

INSERT INTO T070DpcPlnTrxHer_2 (kanri_no, haitatsushitei_sbt, haitatsushitei_ymd, haitatsushitei_zon_kbn, size_kbn, shohin_jyuryo_amn, shikii_jyuryo, songaiyosyo_amn, yuso_kosu, yuso_kosu_syuyaku_no, yuso_kosu_eda_no, waremono_kbn, namamono_kbn, binrui_kbn, sakasama_ng_kbn, shitadumi_ng_kbn, over_25kg_kbn, yupack_fukusuwari_kbn, yupack_doitsuwari_kbn, yupack_seisakuwari_kbn) VALUES
('100000000001', NULL, NULL, NULL, '060', 2000, 0, NULL, '1', NULL, NULL, '0', '0', '0', '0', '0', '0', '0', '0', '0'),
('100000000002', NULL, NULL, NULL, '100', 5000, 0, NULL, '1', NULL, NULL, '0', '1', '0', '0', '0', '0', '0', '0', '0'),
('100000000003', NULL, NULL, NULL, '140', 10000, 0, NULL, '1', NULL, NULL, '1', '0', '0', '0', '0', '0', '0', '0', '0'),
('100000000004', NULL, NULL, NULL, '060', 1500, 0, NULL, '1', NULL, NULL, '0', '1', '0', '0', '0', '0', '0', '0', '0'),
('100000000005', NULL, NULL, NULL, NULL, 120, 0, NULL, '1', NULL, NULL, '0', '0', '0', '0', '0', '0', '0', '0', '0'),
('100000000006', NULL, NULL, NULL, NULL, 600, 0, NULL, '1', NULL, NULL, '0', '0', '0', '0', '0', '0', '0', '0', '0'),
('100000000007', '0', NULL, NULL, '1', 500, 0, NULL, '1', NULL, NULL, '0', '0', '0', '0', '0', '0', '0', '0', '0');

INSERT INTO T070DpcPlnTrxHer_3 (kanri_no, input_hojo_kbn, daibiki_matome_kbn, hikikaekin_syuyaku_kbn, daibiki_sokin_kbn, daibiki_shinadai_kingaku, daibiki_shinashohizei_kingaku, daibiki_shinakazei_kingaku, daibiki_shinainshizei_kingaku, daibiki_shinasokin_kingaku, daibiki_shinasokin_amn, tomeoki_kikan, cvs_hanbetsu_cd, cvs_gyosya_cd, cvs_cvs_cd, cvs_tenpo_cd, unchin_amn, fukurounchin_amn, kihonryokin_amn, warimashi_amn, horei_amn, sokutatsushitei_amn, waribiki_amn, yuubinsyokei_amn, kakitome_amn, daibiki_hikikae_amn, chosei_amn, sonota_amn, unchinshohizei_amn, ryosyu_amn, koshin_ymd) VALUES
('100000000001', '1', '0', NULL, NULL, 0, 0, 0, 0, 0, 0, NULL, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, '20240401'),
('100000000002', '1', '0', NULL, NULL, 0, 0, 0, 0, 0, 0, NULL, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, '20240401'),
('100000000003', '1', '0', NULL, NULL, 0, 0, 0, 0, 0, 0, NULL, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, '20240401'),
('100000000004', '1', '0', NULL, NULL, 0, 0, 0, 0, 0, 0, NULL, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, '20240401'),
('100000000005', '1', '0', NULL, NULL, 0, 0, 0, 0, 0, 0, NULL, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, '20240401'),
('100000000006', '1', '0', NULL, NULL, 0, 0, 0, 0, 0, 0, NULL, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, '20240401'),
('100000000007', '1', '0', NULL, NULL, 0, 0, 0, 0, 0, 0, NULL, NULL, NULL, NULL, NULL, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, '20240401');

-- The YuPack parcels selected for the bulk change (process 420107H02P01V02 on MACHINE01).
INSERT INTO T070WrkTblFwdDat (machine_id, process_id, sort_seq, value01) VALUES
('MACHINE01', '420107H02P01V02', 1, '100000000001'),
('MACHINE01', '420107H02P01V02', 2, '100000000002'),
('MACHINE01', '420107H02P01V02', 3, '100000000003'),
('MACHINE01', '420107H02P01V02', 4, '100000000004');
