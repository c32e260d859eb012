-- The client's local database: every table and column that the bulk-change screen and its
-- framework read or write. Numeric columns are those the code compares with unquoted numbers.

-- Work table: another screen registers the selected kanri_no under a process id and machine id.
CREATE TABLE T070WrkTblFwdDat (
    machine_id TEXT NOT NULL,
    process_id TEXT NOT NULL,
    sort_seq INTEGER,
    value01 TEXT
);

-- Shipments, one record split over three tables keyed by kanri_no.
CREATE TABLE T070DpcPlnTrxHer_1 (
    kanri_no TEXT PRIMARY KEY,
    com_member_id TEXT,
    com_pc_id TEXT,
    login_group_id TEXT,
    login_user_id TEXT,
    input_kbn TEXT,
    yubin_sbt TEXT,
    motochaku_sbt TEXT,
    daibiki_sbt TEXT,
    kakitome_security_sbt TEXT,
    horei_sbt TEXT,
    print_no TEXT,
    haitatsu_zon_shiteiyubin_sbt TEXT,
    tsuiseki_no TEXT,
    haisoyoteidd_ymd TEXT,
    syukka_kigen_ymd TEXT,
    tochaku_kigen_ymd TEXT,
    fukurosyuka_ymd TEXT,
    kukoriyo_kbn TEXT,
    leisure_kbn TEXT,
    todoke_haitatsumail_kbn TEXT,
    todoke_saihaitatsumail_kbn TEXT,
    todoke_kyokudomemail_kbn TEXT,
    goirai_todokehagaki_kbn TEXT,
    goirai_todokemail_kbn TEXT,
    todoke_kokyaku1_nm TEXT,
    todoke_kokyaku2_nm TEXT,
    todoke_kokyaku_zip TEXT,
    todoke_kokyaku_adr1 TEXT,
    todoke_kokyaku_adr2 TEXT,
    todoke_kokyaku_adr3 TEXT,
    todoke_kokyaku_tel TEXT,
    todoke_mail1_adr TEXT,
    goirai_kokyaku1_nm TEXT,
    goirai_kokyaku2_nm TEXT,
    goirai_kokyaku_zip TEXT,
    goirai_kokyaku_adr1 TEXT,
    goirai_kokyaku_adr2 TEXT,
    goirai_kokyaku_adr3 TEXT,
    goirai_mail1_adr TEXT,
    field_yobi03 TEXT,
    field_yobi05 TEXT
);

CREATE TABLE T070DpcPlnTrxHer_2 (
    kanri_no TEXT PRIMARY KEY,
    haitatsushitei_sbt TEXT,
    haitatsushitei_ymd TEXT,
    haitatsushitei_zon_kbn TEXT,
    size_kbn TEXT,
    shohin_jyuryo_amn INTEGER,
    shikii_jyuryo INTEGER,
    songaiyosyo_amn INTEGER,
    yuso_kosu TEXT,
    yuso_kosu_syuyaku_no TEXT,
    yuso_kosu_eda_no INTEGER,
    waremono_kbn TEXT,
    namamono_kbn TEXT,
    binrui_kbn TEXT,
    sakasama_ng_kbn TEXT,
    shitadumi_ng_kbn TEXT,
    over_25kg_kbn TEXT,
    yupack_fukusuwari_kbn TEXT,
    yupack_doitsuwari_kbn TEXT,
    yupack_seisakuwari_kbn TEXT
);

CREATE TABLE T070DpcPlnTrxHer_3 (
    kanri_no TEXT PRIMARY KEY,
    input_hojo_kbn TEXT,
    daibiki_matome_kbn TEXT,
    hikikaekin_syuyaku_kbn TEXT,
    daibiki_sokin_kbn TEXT,
    daibiki_shinadai_kingaku INTEGER,
    daibiki_shinashohizei_kingaku INTEGER,
    daibiki_shinakazei_kingaku INTEGER,
    daibiki_shinainshizei_kingaku INTEGER,
    daibiki_shinasokin_kingaku INTEGER,
    daibiki_shinasokin_amn INTEGER,
    tomeoki_kikan TEXT,
    cvs_hanbetsu_cd TEXT,
    cvs_gyosya_cd TEXT,
    cvs_cvs_cd TEXT,
    cvs_tenpo_cd TEXT,
    unchin_amn INTEGER,
    fukurounchin_amn INTEGER,
    kihonryokin_amn INTEGER,
    warimashi_amn INTEGER,
    horei_amn INTEGER,
    sokutatsushitei_amn INTEGER,
    waribiki_amn INTEGER,
    yuubinsyokei_amn INTEGER,
    kakitome_amn INTEGER,
    daibiki_hikikae_amn INTEGER,
    chosei_amn INTEGER,
    sonota_amn INTEGER,
    unchinshohizei_amn INTEGER,
    ryosyu_amn INTEGER,
    koshin_ymd TEXT
);

-- Code lists: syscode1 names the list (a DropDown's KBN_NAME), sort_no orders it.
CREATE TABLE T070CodMst (
    syscode1 TEXT NOT NULL,
    code_no TEXT NOT NULL,
    code_nm TEXT,
    sort_no INTEGER,
    PRIMARY KEY (syscode1, code_no)
);

-- Settings lists: group (SIG_KBN) and key (SIG_CD) with their constants.
CREATE TABLE T070SigStgMst (
    SIG_KBN TEXT NOT NULL,
    SIG_CD TEXT NOT NULL,
    SIG_NM TEXT,
    CONSTANT01 TEXT,
    CONSTANT02 TEXT,
    PRIMARY KEY (SIG_KBN, SIG_CD)
);

-- Parcel sizes and the cold-storage range (01 normal, 02 chilled, 03 frozen) each belongs to.
CREATE TABLE T050YpkSiz (
    YpkSizDiv TEXT NOT NULL,
    YpkSizRngCod TEXT NOT NULL,
    RcdAplSttYmd TEXT NOT NULL,
    RcdAplTmtYmd TEXT NOT NULL,
    SysDelFlg TEXT NOT NULL DEFAULT '0'
);

-- Label types (送り状種別) of a member, PC, group and user, and what each allows.
CREATE TABLE T070PrtLblCnfMst (
    com_member_id TEXT NOT NULL,
    com_pc_id TEXT NOT NULL,
    login_group_id TEXT NOT NULL,
    login_user_id TEXT NOT NULL,
    comprint_no TEXT NOT NULL,
    comprint_eda_no INTEGER NOT NULL,
    report_type_nm TEXT,
    yubin_sbt TEXT,
    daibiki_sbt TEXT,
    kakitome_security_sbt TEXT,
    horei_sbt TEXT,
    convenience_uketori_kbn TEXT,
    ittai_picking_kbn TEXT,
    ittai_paid_kbn TEXT,
    shiteibasyo_direct_kbn TEXT,
    yupac_kuko_shitei_kbn TEXT,
    yupac_golf_shitei_kbn TEXT,
    yupac_ski_shitei_kbn TEXT,
    yupac_ofuku_shitei_kbn TEXT,
    yupac_hagaki_shitei_kbn TEXT,
    fuka_service_kbn TEXT,
    yobi9_kbn TEXT
);

-- Member settings.
CREATE TABLE T070MemberFarDic (
    com_member_id TEXT PRIMARY KEY,
    opt_fix_dat_kbn TEXT,
    FrzUtlPbyFlg TEXT
);

-- Branch link of a member's PC and user: 1 branch direct, 2 nationwide.
CREATE TABLE T070MemberLinDic (
    com_member_id TEXT NOT NULL,
    com_pc_id TEXT NOT NULL,
    login_user_id TEXT NOT NULL,
    siten_ren_kahi_kbn TEXT,
    lin_shop_cop_cd TEXT,
    lin_shop_cd TEXT
);

-- Dispatch setting of a member's PC and user.
CREATE TABLE T070PodStg (
    com_member_id TEXT NOT NULL,
    com_pc_id TEXT NOT NULL,
    login_user_id TEXT NOT NULL,
    hasso_kbn TEXT
);

-- Post offices: location (prefecture and city code), goods code, daily summary code and the
-- office in charge nationwide.
CREATE TABLE T021Office (
    LbrCorCod TEXT NOT NULL,
    LbrOBsCod TEXT NOT NULL,
    OfcNm TEXT,
    AllPfcCod TEXT,
    CtyDivWadTwnVlgCod TEXT,
    kamotsu_shohin_cd TEXT,
    nikkei_syukei_cd TEXT,
    InChrgCorCod TEXT,
    InChrgOBsCod TEXT,
    PRIMARY KEY (LbrCorCod, LbrOBsCod)
);

-- A member's contracts with a post office, by mail type and delivery-date kind.
CREATE TABLE T021TransmitData (
    com_member_id TEXT NOT NULL,
    yubin_sbt TEXT NOT NULL,
    haitatsushitei_sbt TEXT,
    daibiki_kahi_kbn TEXT,
    syukka_kahi_kbn TEXT,
    fd_LbrCorCod TEXT,
    fd_LbrOBsCod TEXT,
    fpd_ent_cod TEXT,
    fpd_bes_cod TEXT,
    fpd_dep001_cod TEXT,
    fpd_dep002_cod TEXT,
    fpd_shinnsei098 TEXT
);

-- Postal codes and whether the number is a post-office box.
CREATE TABLE T021PostalCodeList (
    PstCod TEXT PRIMARY KEY,
    BEsPrvMilBoxDiv TEXT
);
