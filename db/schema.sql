-- The funds database 資金DB, in PostgreSQL's dialect as the SQL Server stand-in serves it.
-- Names are written unquoted: PostgreSQL folds their ASCII letters to lower case, and so does the
-- stand-in with the bracketed names the program sends.
CREATE SCHEMA IF NOT EXISTS 資金DB;
SET search_path TO 資金DB, public;

-- consumption-tax rates by effective date (standard rate, reduced rate)
CREATE TABLE S04_消費税 (
    対象日      date PRIMARY KEY,
    税率        numeric(5,2) NOT NULL,
    軽減税率    numeric(5,2) NOT NULL
);
INSERT INTO S04_消費税 VALUES
    ('1989-04-01', 3, 3), ('1997-04-01', 5, 5), ('2014-04-01', 8, 8), ('2019-10-01', 10, 8);

-- sales (T01) and purchases (T10)
CREATE TABLE T01_売上 (
    Ｎｏ            int PRIMARY KEY,
    日付            date,
    取引先ＪＡＮ    varchar(20) NOT NULL DEFAULT '',
    口座ＪＡＮ      varchar(20) NOT NULL DEFAULT '',
    社員ＪＡＮ      varchar(20) NOT NULL DEFAULT '',
    商品ＪＡＮ      varchar(20) NOT NULL DEFAULT '',
    農家顧客コード  int NOT NULL DEFAULT 0,
    現金区分        smallint NOT NULL DEFAULT 0,
    口座コード      int NOT NULL DEFAULT 0,
    消費税率        numeric(5,2) NOT NULL DEFAULT 0,
    区分コード      smallint NOT NULL DEFAULT 0,
    商品コード      int NOT NULL DEFAULT 0,
    商品名          varchar(30) NOT NULL DEFAULT '',
    商品区分名      varchar(30) NOT NULL DEFAULT '',
    単位            varchar(10) NOT NULL DEFAULT '',
    単価            numeric(14,4) NOT NULL DEFAULT 0,
    数量            int NOT NULL DEFAULT 0,
    金額            int NOT NULL DEFAULT 0,
    消費税区分      smallint NOT NULL DEFAULT 0,
    本体単価        numeric(14,4) NOT NULL DEFAULT 0,
    消費税額        numeric(14,4) NOT NULL DEFAULT 0,
    摘要            varchar(30) NOT NULL DEFAULT '',
    確認フラグ      smallint NOT NULL DEFAULT 0,
    伝票番号        int NOT NULL DEFAULT 0,
    入力担当者コード smallint NOT NULL DEFAULT 0,
    更新日時        timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);
CREATE TABLE T10_仕入 (LIKE T01_売上 INCLUDING ALL);

-- receipts (T02) and payments (T11)
CREATE TABLE T02_入金 (
    Ｎｏ            int PRIMARY KEY,
    農家顧客コード  int NOT NULL DEFAULT 0,
    口座コード      int NOT NULL DEFAULT 0,
    日付            date,
    入金区分        smallint NOT NULL DEFAULT 0,
    金額            int NOT NULL DEFAULT 0,
    摘要            varchar(30) NOT NULL DEFAULT '',
    確認フラグ      smallint NOT NULL DEFAULT 0,
    入力担当者コード smallint NOT NULL DEFAULT 0,
    更新日時        timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);
CREATE TABLE T11_出金 (LIKE T02_入金 INCLUDING ALL);
ALTER TABLE T11_出金 RENAME COLUMN 入金区分 TO 出金区分;

-- bank-statement imports: header (T03) and lines (T04)
CREATE TABLE T03_口座 (
    Ｎｏ            int PRIMARY KEY,
    口座コード      int NOT NULL DEFAULT 0,
    日付            date NOT NULL,
    明細数          int NOT NULL DEFAULT 0,
    入金金額        int NOT NULL DEFAULT 0,
    出金金額        int NOT NULL DEFAULT 0,
    摘要            varchar(30) NOT NULL DEFAULT '',
    年              smallint NOT NULL DEFAULT 0,
    入力担当者コード smallint NOT NULL DEFAULT 0,
    更新日時        timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);
CREATE TABLE T04_口座明細 (
    Ｎｏ            int NOT NULL REFERENCES T03_口座 ON DELETE CASCADE,
    明細Ｎｏ        smallint NOT NULL,
    番号            varchar(10) NOT NULL DEFAULT '',
    明細区分        varchar(10) NOT NULL DEFAULT '',
    取扱日付        varchar(10) NOT NULL DEFAULT '',
    起算日          varchar(10) NOT NULL DEFAULT '',
    お支払金額      varchar(20) NOT NULL DEFAULT '',
    お預り金額      varchar(20) NOT NULL DEFAULT '',
    取引区分        varchar(10) NOT NULL DEFAULT '',
    摘要            varchar(50) NOT NULL DEFAULT '',
    農家顧客コード  int NOT NULL DEFAULT 0,
    取扱日          date NOT NULL,
    支払金額        int NOT NULL DEFAULT 0,
    預り金額        int NOT NULL DEFAULT 0,
    確認フラグ      smallint NOT NULL DEFAULT 0,
    区分コード      smallint NOT NULL DEFAULT 0,
    商品コード      int NOT NULL DEFAULT 0,
    商品数量        smallint NOT NULL DEFAULT 0,
    商品名          varchar(30) NOT NULL DEFAULT '',
    入出金区分      smallint NOT NULL DEFAULT 0,
    伝票Ｎｏ        int NOT NULL DEFAULT 0,
    残高金額        int NOT NULL DEFAULT 0,
    入力担当者コード smallint NOT NULL DEFAULT 0,
    更新日時        timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
    PRIMARY KEY (Ｎｏ, 明細Ｎｏ)
);

-- recorded account balances
CREATE TABLE T05_口座残高 (
    口座コード      int NOT NULL,
    日付            date NOT NULL,
    残高金額        int NOT NULL DEFAULT 0,
    摘要            varchar(30) NOT NULL DEFAULT '',
    入力担当者コード smallint NOT NULL DEFAULT 0,
    更新日時        timestamp NOT NULL DEFAULT LOCALTIMESTAMP,
    PRIMARY KEY (口座コード, 日付)
);

-- settlements: billing (T07) and payment (T12) headers, their lines (T08, T13), the settlement (T09)
CREATE TABLE T07_請求 (
    Ｎｏ            int PRIMARY KEY,
    農家顧客コード  int NOT NULL DEFAULT 0,
    開始日          date NOT NULL,
    終了日          date NOT NULL,
    前回請求        int NOT NULL DEFAULT 0,
    入金金額        int NOT NULL DEFAULT 0,
    繰越金額        int NOT NULL DEFAULT 0,
    今回売上        int NOT NULL DEFAULT 0,
    消費税額        int NOT NULL DEFAULT 0,
    今回請求        int NOT NULL DEFAULT 0,
    販売取引        smallint NOT NULL DEFAULT 0,
    計算実行日時    timestamp,
    課税段階        smallint NOT NULL DEFAULT 0,
    端数処理        smallint NOT NULL DEFAULT 0,
    締め日１        smallint NOT NULL DEFAULT 0,
    締め日２        smallint NOT NULL DEFAULT 0,
    締め日３        smallint NOT NULL DEFAULT 0,
    確認フラグ      smallint NOT NULL DEFAULT 0,
    課税金額        int NOT NULL DEFAULT 0,
    軽減課税金額    int NOT NULL DEFAULT 0,
    非課税金額      int NOT NULL DEFAULT 0,
    消費税額課税    int NOT NULL DEFAULT 0,
    消費税額軽減課税 int NOT NULL DEFAULT 0,
    入力担当者コード smallint NOT NULL DEFAULT 0,
    更新日時        timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);
CREATE TABLE T12_支払 (LIKE T07_請求 INCLUDING ALL);
ALTER TABLE T12_支払 RENAME COLUMN 前回請求 TO 前回支払;
ALTER TABLE T12_支払 RENAME COLUMN 入金金額 TO 出金金額;
ALTER TABLE T12_支払 RENAME COLUMN 今回売上 TO 今回仕入;
ALTER TABLE T12_支払 RENAME COLUMN 今回請求 TO 今回支払;
ALTER TABLE T12_支払 RENAME COLUMN 販売取引 TO 仕入取引;

CREATE TABLE T08_請求明細 (
    Ｎｏ            int NOT NULL REFERENCES T07_請求 ON DELETE CASCADE,
    行番号          int NOT NULL,
    印字区分        smallint NOT NULL DEFAULT 0,
    日付            date,
    伝票Ｎｏ        int NOT NULL DEFAULT 0,
    商品コード      int NOT NULL DEFAULT 0,
    商品名          varchar(30) NOT NULL DEFAULT '',
    数量            int NOT NULL DEFAULT 0,
    単価            numeric(14,4) NOT NULL DEFAULT 0,
    金額            int NOT NULL DEFAULT 0,
    摘要            varchar(30) NOT NULL DEFAULT '',
    単位            varchar(10) NOT NULL DEFAULT '',
    消費税区分      smallint,
    PRIMARY KEY (Ｎｏ, 行番号)
);
CREATE TABLE T13_支払明細 (LIKE T08_請求明細 INCLUDING ALL);
ALTER TABLE T13_支払明細 ADD FOREIGN KEY (Ｎｏ) REFERENCES T12_支払 ON DELETE CASCADE;

CREATE TABLE T09_仕切 (
    Ｎｏ            int PRIMARY KEY,
    農家顧客コード  int NOT NULL DEFAULT 0,
    開始日          date NOT NULL,
    終了日          date NOT NULL,
    前回仕切        int NOT NULL DEFAULT 0,
    入出金額        int NOT NULL DEFAULT 0,
    繰越金額        int NOT NULL DEFAULT 0,
    今回取引        int NOT NULL DEFAULT 0,
    消費税額        int NOT NULL DEFAULT 0,
    今回仕切        int NOT NULL DEFAULT 0,
    課税金額        int NOT NULL DEFAULT 0,
    軽減課税金額    int NOT NULL DEFAULT 0,
    非課税金額      int NOT NULL DEFAULT 0,
    消費税額課税    int NOT NULL DEFAULT 0,
    消費税額軽減課税 int NOT NULL DEFAULT 0,
    請求Ｎｏ        int NOT NULL DEFAULT 0,
    支払Ｎｏ        int NOT NULL DEFAULT 0,
    販売取引        smallint NOT NULL DEFAULT 0,
    仕入取引        smallint NOT NULL DEFAULT 0,
    課税段階        smallint NOT NULL DEFAULT 0,
    端数処理        smallint NOT NULL DEFAULT 0,
    締め日１        smallint NOT NULL DEFAULT 0,
    締め日２        smallint NOT NULL DEFAULT 0,
    締め日３        smallint NOT NULL DEFAULT 0,
    確認フラグ      smallint NOT NULL DEFAULT 0,
    計算実行日時    timestamp,
    入力担当者コード smallint NOT NULL DEFAULT 0,
    更新日時        timestamp NOT NULL DEFAULT LOCALTIMESTAMP
);
