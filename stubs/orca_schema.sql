-- スタブ: レセプトシステムのデータベース（PostgreSQL）の代用スキーマです。
-- このプログラムの SQL が使うテーブルと列だけを持ちます。
CREATE TABLE tbl_ptnum (
    ptid      bigint PRIMARY KEY,
    ptnum     char(20) NOT NULL
);

CREATE TABLE tbl_ptinf (
    ptid      bigint PRIMARY KEY,
    kananame  varchar(100) NOT NULL DEFAULT '',
    name      varchar(100) NOT NULL DEFAULT '',
    sex       char(1) NOT NULL DEFAULT '1',
    birthday  char(8) NOT NULL DEFAULT ''
);

CREATE TABLE tbl_tensu (
    srycd      char(9) NOT NULL,
    yukoedymd  char(8) NOT NULL DEFAULT '99999999',
    name       varchar(200) NOT NULL DEFAULT '',
    PRIMARY KEY (srycd, yukoedymd)
);

CREATE TABLE tbl_syskanri (
    kanricd   char(4) NOT NULL,
    kbncd     char(8) NOT NULL,
    kanritbl  char(500) NOT NULL DEFAULT '',
    PRIMARY KEY (kanricd, kbncd)
);

CREATE TABLE tbl_wksryact (
    ptid      bigint NOT NULL,
    sryymd    char(8) NOT NULL,
    nyugaikbn char(1) NOT NULL,
    sryka     char(2) NOT NULL DEFAULT '',
    zainum    integer NOT NULL,
    rennum    integer NOT NULL DEFAULT 1,
    hkncombi  char(4) NOT NULL DEFAULT '',
    srycd_1 char(9) NOT NULL DEFAULT '', srysuryo_1 numeric(10,5) NOT NULL DEFAULT 0, inputcoment_1 varchar(140) NOT NULL DEFAULT '',
    inputchi1_1 varchar(8) NOT NULL DEFAULT '', inputchi1_2 varchar(8) NOT NULL DEFAULT '', inputchi1_3 varchar(8) NOT NULL DEFAULT '', inputchi1_4 varchar(8) NOT NULL DEFAULT '',
    srycd_2 char(9) NOT NULL DEFAULT '', srysuryo_2 numeric(10,5) NOT NULL DEFAULT 0, inputcoment_2 varchar(140) NOT NULL DEFAULT '',
    inputchi2_1 varchar(8) NOT NULL DEFAULT '', inputchi2_2 varchar(8) NOT NULL DEFAULT '', inputchi2_3 varchar(8) NOT NULL DEFAULT '', inputchi2_4 varchar(8) NOT NULL DEFAULT '',
    srycd_3 char(9) NOT NULL DEFAULT '', srysuryo_3 numeric(10,5) NOT NULL DEFAULT 0, inputcoment_3 varchar(140) NOT NULL DEFAULT '',
    inputchi3_1 varchar(8) NOT NULL DEFAULT '', inputchi3_2 varchar(8) NOT NULL DEFAULT '', inputchi3_3 varchar(8) NOT NULL DEFAULT '', inputchi3_4 varchar(8) NOT NULL DEFAULT '',
    srycd_4 char(9) NOT NULL DEFAULT '', srysuryo_4 numeric(10,5) NOT NULL DEFAULT 0, inputcoment_4 varchar(140) NOT NULL DEFAULT '',
    inputchi4_1 varchar(8) NOT NULL DEFAULT '', inputchi4_2 varchar(8) NOT NULL DEFAULT '', inputchi4_3 varchar(8) NOT NULL DEFAULT '', inputchi4_4 varchar(8) NOT NULL DEFAULT '',
    srycd_5 char(9) NOT NULL DEFAULT '', srysuryo_5 numeric(10,5) NOT NULL DEFAULT 0, inputcoment_5 varchar(140) NOT NULL DEFAULT '',
    inputchi5_1 varchar(8) NOT NULL DEFAULT '', inputchi5_2 varchar(8) NOT NULL DEFAULT '', inputchi5_3 varchar(8) NOT NULL DEFAULT '', inputchi5_4 varchar(8) NOT NULL DEFAULT ''
);

-- 診療科（kanricd 1005：kanritbl の先頭 10 文字が科名）
INSERT INTO tbl_syskanri (kanricd, kbncd, kanritbl) VALUES
    ('1005', '01', '内科'), ('1005', '02', '小児科'), ('1005', '09', '外科');

-- 試用の見本データ（読み込んだ日の中途終了データ）
INSERT INTO tbl_ptnum (ptid, ptnum) VALUES (1, '00001'), (2, '00002');
INSERT INTO tbl_ptinf (ptid, kananame, name, sex, birthday) VALUES
    (1, 'ヤマダ タロウ', '山田 太郎', '1', '19800102'), (2, 'ヤマダ ハナコ', '山田 花子', '2', '19920315');
INSERT INTO tbl_tensu (srycd, yukoedymd, name) VALUES
    ('112007410', '99999999', '再診料'), ('620000001', '99999999', '見本薬錠１０ｍｇ');
INSERT INTO tbl_wksryact (ptid, sryymd, nyugaikbn, sryka, zainum, hkncombi, srycd_1, srysuryo_1, srycd_2, srysuryo_2) VALUES
    (1, to_char(current_date, 'YYYYMMDD'), '2', '01', 1, '0001', '112007410', 1, '', 0),
    (1, to_char(current_date, 'YYYYMMDD'), '2', '01', 2, '0001', '620000001', 3, '620000001', 1.5),
    (2, to_char(current_date, 'YYYYMMDD'), '1', '02', 1, '0002', '112007410', 1, '', 0);
