-- H0302NZ マスター表（PostgreSQL）。列名はプログラムの SQL とデータクラスが使う名前のまま。
-- 日付は yyyymmdd、時刻は hhmmss の数値。DELDATE は 0 = 有効、それ以外 = 削除日。
-- 仕入伝票番号の順序もここで用意する。

-- 仕入伝票番号（空の伝票番号で Enter したときの次の番号）
CREATE SEQUENCE SIRTZ_SEQ_999 MINVALUE 1 MAXVALUE 99999999 CYCLE;

-- ■ システムマスター（会社ごと）
CREATE TABLE SYSTM (
    KAISYA   integer NOT NULL,
    NM       varchar(40) NOT NULL DEFAULT ' ',
    SIRLOCK  integer NOT NULL DEFAULT 0,     -- 仕入入力ロック解除日付
    HASU     integer NOT NULL DEFAULT 0,     -- 端数処理 0:切り捨て 1:四捨五入
    SIDENGYO integer NOT NULL DEFAULT 0,     -- 仕入伝票の最大行数（0 以下はプログラムの既定 100）
    PRIMARY KEY (KAISYA)
);

-- ■ その他名称マスター（MAIN 999 は会社ごとの選択設定、SUB が項目）
CREATE TABLE SNAME (
    KAISYA integer NOT NULL,
    MAIN   integer NOT NULL,
    SUB    bigint  NOT NULL,
    NM     varchar(60) NOT NULL DEFAULT ' ',
    VALUE1 numeric(15,4) NOT NULL DEFAULT 0,
    VALUE2 numeric(15,4) NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA, MAIN, SUB)
);

-- ■ 店舗
CREATE TABLE TENPO (
    KAISYA  integer NOT NULL,
    CD      integer NOT NULL,
    NM      varchar(40) NOT NULL DEFAULT ' ',
    DELDATE integer NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA, CD)
);

-- ■ 仕入先（CYOUAI は帳合先の仕入先コード、0 = なし）
CREATE TABLE SIIRE (
    KAISYA    integer NOT NULL,
    CD        integer NOT NULL,
    NM        varchar(40) NOT NULL DEFAULT ' ',
    CYOUAI    integer NOT NULL DEFAULT 0,
    TAXKUBN   integer NOT NULL DEFAULT 0,    -- 消費税区分
    TAXCOMP   integer NOT NULL DEFAULT 0,    -- 消費税計算
    SOUGAKU   integer NOT NULL DEFAULT 0,    -- 1 = 総額（税込）表示
    HAKUBN    integer NOT NULL DEFAULT 0,    -- 発注区分 1:発注データ利用
    HAHOU     integer NOT NULL DEFAULT 0,    -- 発注方法
    DKEI_COMP integer NOT NULL DEFAULT 0,    -- 原価計の丸め
    UKEI_COMP integer NOT NULL DEFAULT 0,    -- 売価計の丸め
    DELDATE   integer NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA, CD)
);

-- ■ 担当者
CREATE TABLE TANTO (
    KAISYA  integer NOT NULL,
    CD      integer NOT NULL,
    NM      varchar(40) NOT NULL DEFAULT ' ',
    TENPO   integer NOT NULL DEFAULT 0,      -- 所属店舗
    TLEVEL  integer NOT NULL DEFAULT 0,      -- 担当者レベル
    PASSWD  integer NOT NULL DEFAULT 0,      -- パスワード（0 = なし）
    DELDATE integer NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA, CD)
);

-- ■ 部門（税区分 0:税込 1:外税 2:非課税、税番号は TAXMF の TAXNO、IKUBN は委託区分）
CREATE TABLE BUMON (
    KAISYA  integer NOT NULL,
    CD      integer NOT NULL,
    NM      varchar(40) NOT NULL DEFAULT ' ',
    URITAX  integer NOT NULL DEFAULT 0,
    SIRTAX  integer NOT NULL DEFAULT 0,
    TAXNO1  integer NOT NULL DEFAULT 1,
    TAXNO2  integer NOT NULL DEFAULT 1,
    TAXNO_D integer NOT NULL DEFAULT 1,
    IKUBN   integer NOT NULL DEFAULT 0,
    DELDATE integer NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA, CD)
);

-- ■ 商品（店舗ごと、CD = JAN）
--   URITAX / SIRTAX の 9 と TAXNO1 / TAXNO2 / TAXNO_D の 0 は「部門に従う」。
--   SETKUB 1 = セット商品（部品は SETMF）、ITAK 1 = 委託商品、KIKAKU = 規格（品番）。
CREATE TABLE SYOHN (
    KAISYA   integer NOT NULL,
    TENPO    integer NOT NULL,
    CD       bigint  NOT NULL,
    NM       varchar(60) NOT NULL DEFAULT ' ',
    KIKAKU   varchar(40) NOT NULL DEFAULT ' ',
    KIKAKCD6 integer NOT NULL DEFAULT 0,
    BUMON    integer NOT NULL DEFAULT 0,
    MAKER    integer NOT NULL DEFAULT 0,
    SIIRE    integer NOT NULL DEFAULT 0,
    CLASS    integer NOT NULL DEFAULT 0,
    SETKUB   integer NOT NULL DEFAULT 0,
    ITAK     integer NOT NULL DEFAULT 0,
    URITAX   integer NOT NULL DEFAULT 9,
    SIRTAX   integer NOT NULL DEFAULT 9,
    TAXNO1   integer NOT NULL DEFAULT 0,
    TAXNO2   integer NOT NULL DEFAULT 0,
    TAXNO_D  integer NOT NULL DEFAULT 0,
    DKIN     numeric(13,2) NOT NULL DEFAULT 0,   -- 原価
    DKINS    numeric(13,2) NOT NULL DEFAULT 0,   -- 原価（税抜）
    UKIN     numeric(13,2) NOT NULL DEFAULT 0,   -- 売価
    UKINS    numeric(13,2) NOT NULL DEFAULT 0,   -- 売価（税抜）
    DELDATE  integer NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA, TENPO, CD)
);
CREATE INDEX SYOHN_KIKAKU ON SYOHN (KAISYA, TENPO, SIIRE, KIKAKU);

-- ■ 商品の表示・仕入の状態（店舗ごと、HSUMI 1 = 未仕入で非表示）
CREATE TABLE SYOHN_H (
    KAISYA  integer NOT NULL,
    TENPO   integer NOT NULL,
    CD      bigint  NOT NULL,
    HSUMI   integer NOT NULL DEFAULT 0,
    HENDATE integer NOT NULL DEFAULT 0,
    KOSDATE integer NOT NULL DEFAULT 0,
    KOSTIME integer NOT NULL DEFAULT 0,
    TNMTNO  integer NOT NULL DEFAULT 0,
    PGMID   varchar(10) NOT NULL DEFAULT ' ',
    PRIMARY KEY (KAISYA, TENPO, CD)
);

-- ■ セットマスター（セット商品 CD の部品 JAN、GYO は 1 から）
CREATE TABLE SETMF (
    KAISYA integer NOT NULL,
    TENPO  integer NOT NULL,
    CD     bigint  NOT NULL,
    GYO    integer NOT NULL,
    JAN    bigint  NOT NULL,
    KOSU   numeric(11,2) NOT NULL DEFAULT 1,   -- 1 セットあたりの個数
    DKIN   numeric(13,2) NOT NULL DEFAULT 0,
    DKINS  numeric(13,2) NOT NULL DEFAULT 0,
    UKIN   numeric(13,2) NOT NULL DEFAULT 0,
    UKINS  numeric(13,2) NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA, TENPO, CD, GYO)
);

-- ■ 消費税マスター（税番号ごとに、SDATE 以降の税率 RITU ％）
CREATE TABLE TAXMF (
    TAXNO integer NOT NULL,
    SDATE integer NOT NULL,
    RITU  numeric(5,2) NOT NULL DEFAULT 0,
    NM    varchar(20) NOT NULL DEFAULT ' ',
    PRIMARY KEY (TAXNO, SDATE)
);

-- ■ 商品カタログ（カタログ番号 → JAN、同じ番号に複数の商品がありうる）
CREATE TABLE SYCATA (
    KAISYA  integer NOT NULL,
    CATANO  varchar(20) NOT NULL,
    JAN     bigint  NOT NULL,
    NM      varchar(60) NOT NULL DEFAULT ' ',
    PRIMARY KEY (KAISYA, CATANO, JAN)
);
