-- 伝票の表（PostgreSQL）: 仕入伝票 SITZT（ヘッダー）/ SITZM（明細）、移動伝票 IDOTZ、発注明細 HACYU。
-- 列名は H0302NZ のコードの SQL と、表のデータクラス（stubs/clsSITZ.vb, clsIDOT.vb, clsHACY.vb）の名前のまま。
-- 日付は yyyymmdd、時刻は hhmmss の数値。DELDATE は 0 なら有効、0 以外は削除日（論理削除）。
-- 数値の列はコード・日付が integer、JAN・担当者が bigint、金額・単価が numeric(13,2)、数量が numeric(11,2)、
-- 税率が numeric(5,2)。文字の空は ' '。

-- 仕入伝票ヘッダー（キー: KAISYA, S_DATE, TENPO, KUBN, SIIRE, DDATE, DENP, SEQ）
CREATE TABLE SITZT (
    KAISYA          integer       NOT NULL DEFAULT 0,     -- 会社
    S_DATE          integer       NOT NULL DEFAULT 0,     -- 処理日付
    TENPO           integer       NOT NULL DEFAULT 0,     -- 店舗
    KUBN            integer       NOT NULL DEFAULT 0,     -- 区分
    SIIRE           integer       NOT NULL DEFAULT 0,     -- 仕入先
    DDATE           integer       NOT NULL DEFAULT 0,     -- 伝票日付
    DENP            integer       NOT NULL DEFAULT 0,     -- 伝票番号
    SEQ             integer       NOT NULL DEFAULT 0,     -- 伝票ごとの連番
    CYOUAI          integer       NOT NULL DEFAULT 0,     -- 帳合先
    TANTO           bigint        NOT NULL DEFAULT 0,     -- 担当者
    GYO             integer       NOT NULL DEFAULT 0,     -- 行数
    TKOSU           numeric(11,2) NOT NULL DEFAULT 0,     -- 数量計
    TDKEI           numeric(13,2) NOT NULL DEFAULT 0,     -- 原価計
    TDKEIS          numeric(13,2) NOT NULL DEFAULT 0,
    TDKEIN          numeric(13,2) NOT NULL DEFAULT 0,
    TUKEI           numeric(13,2) NOT NULL DEFAULT 0,     -- 売価計
    TUKEIS          numeric(13,2) NOT NULL DEFAULT 0,
    TUKEIN          numeric(13,2) NOT NULL DEFAULT 0,
    TKKEI           numeric(13,2) NOT NULL DEFAULT 0,
    TKKEIS          numeric(13,2) NOT NULL DEFAULT 0,
    TKKEIN          numeric(13,2) NOT NULL DEFAULT 0,
    TPKEIN          numeric(13,2) NOT NULL DEFAULT 0,
    SZEI_TAISYO_D   numeric(13,2) NOT NULL DEFAULT 0,     -- 外税対象
    SZEI_TAISYO_U   numeric(13,2) NOT NULL DEFAULT 0,
    SZEI_TAISYO_K   numeric(13,2) NOT NULL DEFAULT 0,
    UZEI_TAISYO_D   numeric(13,2) NOT NULL DEFAULT 0,     -- 内税対象
    UZEI_TAISYO_U   numeric(13,2) NOT NULL DEFAULT 0,
    HZEI_TAISYO_D   numeric(13,2) NOT NULL DEFAULT 0,     -- 非課税対象
    HZEI_TAISYO_U   numeric(13,2) NOT NULL DEFAULT 0,
    NEBIKI          numeric(13,2) NOT NULL DEFAULT 0,     -- 値引
    SORYO           numeric(13,2) NOT NULL DEFAULT 0,     -- 送料
    TAXKIN          numeric(13,2) NOT NULL DEFAULT 0,     -- 消費税
    TAXKKIN         numeric(13,2) NOT NULL DEFAULT 0,
    ITAK            integer       NOT NULL DEFAULT 0,     -- 委託
    SKEI            numeric(13,2) NOT NULL DEFAULT 0,     -- 支払関係
    TEGATA          bigint        NOT NULL DEFAULT 0,
    TEDATE          integer       NOT NULL DEFAULT 0,
    TESURYO         numeric(13,2) NOT NULL DEFAULT 0,
    ZAN             bigint        NOT NULL DEFAULT 0,
    MEMO            varchar(100)  NOT NULL DEFAULT ' ',   -- 備考
    DENPR           integer       NOT NULL DEFAULT 0,     -- 伝票印刷 1:印刷対象
    EXDATE          integer       NOT NULL DEFAULT 0,     -- 連動した移動伝票の SEQ（0:なし）
    DELDATE         integer       NOT NULL DEFAULT 0,     -- 削除日
    TNMTNO          integer       NOT NULL DEFAULT 0,     -- 端末
    PGMID           varchar(10)   NOT NULL DEFAULT ' ',
    KOSDATE         integer       NOT NULL DEFAULT 0,     -- 更新日
    KOSTIME         integer       NOT NULL DEFAULT 0,     -- 更新時刻
    PRIMARY KEY (KAISYA, S_DATE, TENPO, KUBN, SIIRE, DDATE, DENP, SEQ)
);

-- 仕入伝票明細（キー: ヘッダーのキー + GYO, BGYO。BGYO 0 が伝票の行、1～ がセットのバラ行）
CREATE TABLE SITZM (
    KAISYA          integer       NOT NULL DEFAULT 0,
    S_DATE          integer       NOT NULL DEFAULT 0,
    TENPO           integer       NOT NULL DEFAULT 0,
    KUBN            integer       NOT NULL DEFAULT 0,
    SIIRE           integer       NOT NULL DEFAULT 0,
    DDATE           integer       NOT NULL DEFAULT 0,
    DENP            integer       NOT NULL DEFAULT 0,
    SEQ             integer       NOT NULL DEFAULT 0,
    GYO             integer       NOT NULL DEFAULT 0,     -- 行
    BGYO            integer       NOT NULL DEFAULT 0,     -- バラ行
    CYOUAI          integer       NOT NULL DEFAULT 0,
    TANTO           bigint        NOT NULL DEFAULT 0,
    MKUBN           integer       NOT NULL DEFAULT 0,     -- セット区分
    MAKER           integer       NOT NULL DEFAULT 0,
    BUMON           integer       NOT NULL DEFAULT 0,
    JAN             bigint        NOT NULL DEFAULT 0,     -- 0 は部門で入れた行
    TOKUBAI         integer       NOT NULL DEFAULT 0,
    HAHOU           integer       NOT NULL DEFAULT 0,
    ITAK            integer       NOT NULL DEFAULT 0,
    TAXKUBN         integer       NOT NULL DEFAULT 0,     -- 0:外税 1:内税 2:非課税
    TAXNO           integer       NOT NULL DEFAULT 0,
    TAXRATE         numeric(5,2)  NOT NULL DEFAULT 0,
    TAXNO_D         integer       NOT NULL DEFAULT 0,
    TAXRATE_D       numeric(5,2)  NOT NULL DEFAULT 0,
    KOSU            numeric(11,2) NOT NULL DEFAULT 0,
    DKIN            numeric(13,2) NOT NULL DEFAULT 0,     -- 原単価（税抜）
    DKINS           numeric(13,2) NOT NULL DEFAULT 0,     -- 原単価（税込）
    DKINN           numeric(13,2) NOT NULL DEFAULT 0,     -- 原単価（画面の値）
    UKIN            numeric(13,2) NOT NULL DEFAULT 0,
    UKINS           numeric(13,2) NOT NULL DEFAULT 0,
    UKINN           numeric(13,2) NOT NULL DEFAULT 0,
    DKEI            numeric(13,2) NOT NULL DEFAULT 0,
    DKEIS           numeric(13,2) NOT NULL DEFAULT 0,
    DKEIN           numeric(13,2) NOT NULL DEFAULT 0,
    UKEI            numeric(13,2) NOT NULL DEFAULT 0,
    UKEIS           numeric(13,2) NOT NULL DEFAULT 0,
    UKEIN           numeric(13,2) NOT NULL DEFAULT 0,
    KKEI            numeric(13,2) NOT NULL DEFAULT 0,
    KKEIS           numeric(13,2) NOT NULL DEFAULT 0,
    KKEIN           numeric(13,2) NOT NULL DEFAULT 0,
    PKEIN           numeric(13,2) NOT NULL DEFAULT 0,
    ZKOSIN          integer       NOT NULL DEFAULT 0,
    NFLAG           integer       NOT NULL DEFAULT 0,     -- 単価値引
    NDATE           integer       NOT NULL DEFAULT 0,     -- 納品日
    HSDATE          integer       NOT NULL DEFAULT 0,     -- 発注の処理日付
    HDENP           integer       NOT NULL DEFAULT 0,     -- 発注の伝票番号
    HGYO            integer       NOT NULL DEFAULT 0,     -- 発注の行
    SYCATA_NM       varchar(20)   NOT NULL DEFAULT ' ',   -- カタログ番号
    DELDATE         integer       NOT NULL DEFAULT 0,
    TNMTNO          integer       NOT NULL DEFAULT 0,
    PGMID           varchar(10)   NOT NULL DEFAULT ' ',
    KOSDATE         integer       NOT NULL DEFAULT 0,
    KOSTIME         integer       NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA, S_DATE, TENPO, KUBN, SIIRE, DDATE, DENP, SEQ, GYO, BGYO)
);

-- 移動伝票（1 行が明細 1 行。キー: KAISYA, S_DATE, TENPO（出荷）, KUBN, DDATE, DENP, SEQ + GYO, BGYO。
-- ATEN は入荷店舗）
CREATE TABLE IDOTZ (
    KAISYA          integer       NOT NULL DEFAULT 0,
    S_DATE          integer       NOT NULL DEFAULT 0,
    TENPO           integer       NOT NULL DEFAULT 0,     -- 出荷店舗
    KUBN            integer       NOT NULL DEFAULT 0,     -- 移動 1
    ATEN            integer       NOT NULL DEFAULT 0,     -- 入荷店舗
    DDATE           integer       NOT NULL DEFAULT 0,
    DENP            integer       NOT NULL DEFAULT 0,
    SEQ             integer       NOT NULL DEFAULT 0,
    GYO             integer       NOT NULL DEFAULT 0,
    BGYO            integer       NOT NULL DEFAULT 0,
    MKUBN           integer       NOT NULL DEFAULT 0,
    TANTO           bigint        NOT NULL DEFAULT 0,
    SIIRE           integer       NOT NULL DEFAULT 0,
    MAKER           integer       NOT NULL DEFAULT 0,
    BUMON           integer       NOT NULL DEFAULT 0,
    ABUMON          integer       NOT NULL DEFAULT 0,
    JAN             bigint        NOT NULL DEFAULT 0,
    ITAK            integer       NOT NULL DEFAULT 0,
    TAXKUBN         integer       NOT NULL DEFAULT 0,
    TAXNO           integer       NOT NULL DEFAULT 0,
    TAXRATE         numeric(5,2)  NOT NULL DEFAULT 0,
    TAXNO_D         integer       NOT NULL DEFAULT 0,
    TAXRATE_D       numeric(5,2)  NOT NULL DEFAULT 0,
    KOSU            numeric(11,2) NOT NULL DEFAULT 0,
    DKIN            numeric(13,2) NOT NULL DEFAULT 0,
    DKINS           numeric(13,2) NOT NULL DEFAULT 0,
    UKIN            numeric(13,2) NOT NULL DEFAULT 0,
    UKINS           numeric(13,2) NOT NULL DEFAULT 0,
    TEIKA           numeric(13,2) NOT NULL DEFAULT 0,
    DKEI            numeric(13,2) NOT NULL DEFAULT 0,
    DKEIS           numeric(13,2) NOT NULL DEFAULT 0,
    UKEI            numeric(13,2) NOT NULL DEFAULT 0,
    UKEIS           numeric(13,2) NOT NULL DEFAULT 0,
    CLASS           integer       NOT NULL DEFAULT 0,
    FRKUBN          integer       NOT NULL DEFAULT 0,
    SKUBN           integer       NOT NULL DEFAULT 0,
    ZKOSIN          integer       NOT NULL DEFAULT 0,
    NDATE           integer       NOT NULL DEFAULT 0,
    DENPR           integer       NOT NULL DEFAULT 0,
    HINBAN          varchar(40)   NOT NULL DEFAULT ' ',
    NAME            varchar(60)   NOT NULL DEFAULT ' ',
    COLONAME        varchar(20)   NOT NULL DEFAULT ' ',
    SIZENAME        varchar(20)   NOT NULL DEFAULT ' ',
    JAN_OUT_FLAG    integer       NOT NULL DEFAULT 0,
    JAN_IN_FLAG     integer       NOT NULL DEFAULT 0,
    BUDUMI_PKIN     numeric(13,2) NOT NULL DEFAULT 0,     -- 仕入伝票の仕入先
    BUDUMI_KIN      numeric(13,2) NOT NULL DEFAULT 0,     -- 発注伝票番号
    MEMO            varchar(100)  NOT NULL DEFAULT ' ',
    DELDATE         integer       NOT NULL DEFAULT 0,
    TNMTNO          integer       NOT NULL DEFAULT 0,
    PGMID           varchar(10)   NOT NULL DEFAULT ' ',
    KOSDATE         integer       NOT NULL DEFAULT 0,
    KOSTIME         integer       NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA, S_DATE, TENPO, KUBN, DDATE, DENP, SEQ, GYO, BGYO)
);

-- 発注明細（他のプログラムが書く。キー: KAISYA, S_DATE, TENPO, KUBN, SIIRE, DENP, GYO。
-- このプログラムは仕入で SIDATE, SIKOSU, SIDENP, SIENDDATE を書き戻す）
CREATE TABLE HACYU (
    KAISYA          integer       NOT NULL DEFAULT 0,
    S_DATE          integer       NOT NULL DEFAULT 0,     -- 発注日
    TENPO           integer       NOT NULL DEFAULT 0,
    KUBN            integer       NOT NULL DEFAULT 0,
    SIIRE           integer       NOT NULL DEFAULT 0,
    DENP            integer       NOT NULL DEFAULT 0,     -- 発注伝票番号
    GYO             integer       NOT NULL DEFAULT 0,
    NDATE           integer       NOT NULL DEFAULT 0,     -- 納品日
    TANTO           bigint        NOT NULL DEFAULT 0,
    ITAK            integer       NOT NULL DEFAULT 0,
    MAKER           integer       NOT NULL DEFAULT 0,
    BUMON           integer       NOT NULL DEFAULT 0,
    JAN             bigint        NOT NULL DEFAULT 0,
    TOKUBAI         integer       NOT NULL DEFAULT 0,
    HAKUBN          integer       NOT NULL DEFAULT 0,
    HAHOU           integer       NOT NULL DEFAULT 0,
    TAXKUBN         integer       NOT NULL DEFAULT 0,
    KOSU            numeric(11,2) NOT NULL DEFAULT 0,     -- 発注数
    SIKOSU          numeric(11,2) NOT NULL DEFAULT 0,     -- 仕入済の数量
    IRISUU          integer       NOT NULL DEFAULT 0,
    UKIN            numeric(13,2) NOT NULL DEFAULT 0,
    UKINS           numeric(13,2) NOT NULL DEFAULT 0,
    DKIN            numeric(13,2) NOT NULL DEFAULT 0,
    DKINS           numeric(13,2) NOT NULL DEFAULT 0,
    SIDATE          integer       NOT NULL DEFAULT 0,     -- 仕入日
    SIDENP          integer       NOT NULL DEFAULT 0,     -- 仕入伝票番号
    SENDDATE        integer       NOT NULL DEFAULT 0,
    SIENDDATE       integer       NOT NULL DEFAULT 0,     -- 仕入完了日（0:未完）
    MEMO1           varchar(100)  NOT NULL DEFAULT ' ',
    MEMO2           varchar(100)  NOT NULL DEFAULT ' ',
    DELDATE         integer       NOT NULL DEFAULT 0,
    TNMTNO          integer       NOT NULL DEFAULT 0,
    PGMID           varchar(10)   NOT NULL DEFAULT ' ',
    KOSDATE         integer       NOT NULL DEFAULT 0,
    KOSTIME         integer       NOT NULL DEFAULT 0,
    PRIMARY KEY (KAISYA, S_DATE, TENPO, KUBN, SIIRE, DENP, GYO)
);
