-- 伝票検索が読む表。日付は yyyymmdd、コードは数値、MEMO は文字列。
DROP TABLE IF EXISTS MSGMF, URTZT, URTZM, SITZT, SITZM, HACYU, HACFL, IDOTZ, TNATZ,
    TENMF, TANMF, SIRMF, BUMMF, SNAMF, KMF, SYSTM, SYOHN;

CREATE TABLE MSGMF (MSGNO integer PRIMARY KEY, MSG varchar(200) NOT NULL);

CREATE TABLE URTZT (KAISYA integer, DELDATE integer DEFAULT 0, DKUBN integer DEFAULT 0,
    S_DATE integer, TENPO integer, KUBN integer, REGNO integer DEFAULT 0, DENP integer,
    GYO integer DEFAULT 1, KYAKU bigint DEFAULT 0, CCD bigint DEFAULT 0, DDATE integer DEFAULT 0,
    TANTO bigint DEFAULT 0, DATA1 integer DEFAULT 0, DATA2 integer DEFAULT 0, DATA3 integer DEFAULT 0,
    MEMO1 varchar(60));

CREATE TABLE URTZM (KAISYA integer, DELDATE integer DEFAULT 0, S_DATE integer, TENPO integer,
    KUBN integer, REGNO integer DEFAULT 0, DENP integer, GYO integer DEFAULT 1,
    KYAKU bigint DEFAULT 0, CCD bigint DEFAULT 0, DDATE integer DEFAULT 0, TANTO bigint DEFAULT 0,
    HINBAN varchar(15), KOSU integer DEFAULT 0, KINGAKU integer DEFAULT 0);

CREATE TABLE SITZT (KAISYA integer, DELDATE integer DEFAULT 0, S_DATE integer, TENPO integer,
    KUBN integer, SIIRE integer DEFAULT 0, SEQ integer, DENP integer, DDATE integer DEFAULT 0,
    TANTO bigint DEFAULT 0, TKOSU integer DEFAULT 0, TUKEIN integer DEFAULT 0,
    SKEI integer DEFAULT 0, TESURYO integer DEFAULT 0, MEMO varchar(60));

CREATE TABLE SITZM (KAISYA integer, DELDATE integer DEFAULT 0, S_DATE integer, TENPO integer,
    KUBN integer, SIIRE integer DEFAULT 0, SEQ integer, DENP integer, GYO integer DEFAULT 1,
    DDATE integer DEFAULT 0, TANTO bigint DEFAULT 0, HINBAN varchar(15), KOSU integer DEFAULT 0,
    KINGAKU integer DEFAULT 0);

CREATE TABLE HACYU (KAISYA integer, DELDATE integer DEFAULT 0, S_DATE integer, TENPO integer,
    KUBN integer, SIIRE integer DEFAULT 0, DENP integer, GYO integer DEFAULT 1,
    SIENDDATE integer DEFAULT 0, TANTO bigint DEFAULT 0, HINBAN varchar(15),
    KOSU integer DEFAULT 0, SIKOSU integer DEFAULT 0, MEMO1 varchar(60));

CREATE TABLE HACFL (KAISYA integer, KOSI integer DEFAULT 0, TENPO integer, SEQ integer,
    SDATE integer, NDATE integer DEFAULT 0, HAHOU integer DEFAULT 0, JAN bigint,
    SIIRE integer DEFAULT 0, TANTO bigint DEFAULT 0, KOSU integer DEFAULT 0,
    KUBN integer DEFAULT 0, IKUBN integer DEFAULT 0, MEMO1 varchar(60));

CREATE TABLE IDOTZ (KAISYA integer, DELDATE integer DEFAULT 0, BGYO integer DEFAULT 0,
    S_DATE integer, TENPO integer, SEQ integer, GYO integer DEFAULT 1, KUBN integer,
    DDATE integer DEFAULT 0, DENP integer, TANTO bigint DEFAULT 0, ATEN integer DEFAULT 0,
    BUMON integer DEFAULT 0, SKUBN integer DEFAULT 0, FRKUBN bigint DEFAULT 0,
    NDATE integer DEFAULT 0, HINBAN varchar(15), KOSU integer DEFAULT 0, MEMO varchar(60));

CREATE TABLE TNATZ (KAISYA integer, DELDATE integer DEFAULT 0, BGYO integer DEFAULT 0,
    KUBN integer DEFAULT 1, SDATE integer, TENPO integer, HTNO integer DEFAULT 0, SEQ integer,
    GYO integer DEFAULT 1, DENP integer, TANTO bigint DEFAULT 0, SKUBN integer DEFAULT 0,
    TANA integer DEFAULT 0, HINBAN varchar(15), KOSU integer DEFAULT 0);

-- マスタ
CREATE TABLE TENMF (KAISYA integer, CD integer, NM varchar(40), PRIMARY KEY (KAISYA, CD));
CREATE TABLE TANMF (KAISYA integer, CD bigint, NM varchar(40), PRIMARY KEY (KAISYA, CD));
CREATE TABLE SIRMF (KAISYA integer, CD integer, NM varchar(40), PRIMARY KEY (KAISYA, CD));
CREATE TABLE BUMMF (KAISYA integer, CD integer, NM varchar(40), BUNRUI integer DEFAULT 0,
    PRIMARY KEY (KAISYA, CD));
CREATE TABLE SNAMF (KAISYA integer, MAIN integer, SUB bigint, NM varchar(40),
    PRIMARY KEY (KAISYA, MAIN, SUB));
CREATE TABLE KMF (KAISYA integer, CD bigint, CCD bigint, NM varchar(40), PRIMARY KEY (KAISYA, CD));
CREATE TABLE SYSTM (KAISYA integer PRIMARY KEY, URILOCK integer DEFAULT 0, SIRLOCK integer DEFAULT 0);
CREATE TABLE SYOHN (KAISYA integer, TENPO integer, JAN bigint, HINBAN varchar(15), NM varchar(40),
    BRAND integer DEFAULT 0, PRIMARY KEY (KAISYA, TENPO, JAN));

INSERT INTO MSGMF (MSGNO, MSG) VALUES
    (16, 'は不正な範囲指定です。'),
    (18, '抽出データが多すぎます。'),
    (19, '表示に時間がかかります。'),
    (37, '検索中です。しばらくお待ちください。'),
    (45, '抽出件数は'),
    (46, '件です。'),
    (51, '売上の締め日以前です。'),
    (52, '仕入の締め日以前です。');
