-- Stand-in for PMS's field database 圃場DB (PMS's own tables, not CsBill's), with a small seed.
-- Names are unquoted: PostgreSQL folds their ASCII letters to lower case, as the SQL Server
-- stand-in does with the bracketed names it is sent.
CREATE SCHEMA IF NOT EXISTS 圃場DB;
SET search_path TO 圃場DB, public;

-- data blocks
CREATE TABLE T_DATAFIL (
    ID      int PRIMARY KEY,
    data    varchar(50),
    file    varchar(40)
);

-- farmers and customers
CREATE TABLE M_NOUKA (
    データブロックID varchar(40) NOT NULL,
    NID         int NOT NULL,
    農家名      varchar(40) NOT NULL,
    フリガナ    varchar(40),
    JAN         varchar(20),
    販売顧客    int NOT NULL DEFAULT 0,
    仕入れ先    int NOT NULL DEFAULT 0,
    販売課税    int,
    仕入れ課税  int,
    販売取引    int,
    仕入れ取引  int,
    課税段階    int,
    端数処理    int,
    締め日１    int,
    締め日２    int,
    締め日３    int,
    CName       varchar(30),
    郵便番号    varchar(10),
    住所1       varchar(60),
    住所2       varchar(60),
    TEL         varchar(20),
    口座番号    varchar(20),
    PRIMARY KEY (データブロックID, NID)
);

-- the four product masters: 肥料, 農薬, 資材, 商品
CREATE TABLE M_HIRYO (
    データブロックID varchar(40) NOT NULL,
    商品コード  int NOT NULL,
    商品名      varchar(30) NOT NULL,
    商品ＪＡＮ  varchar(20),
    商品区分名  varchar(30) NOT NULL DEFAULT '',
    単位        varchar(10),
    消費税区分  int,
    出庫単価    numeric(14,4),
    入庫単価    numeric(14,4),
    場所コード  int,
    種別コード  int NOT NULL DEFAULT 0,
    出庫貸方科目 varchar(20),
    出庫貸方補助 varchar(20),
    入庫借方科目 varchar(20),
    入庫借方補助 varchar(20),
    PRIMARY KEY (データブロックID, 商品コード)
);
CREATE TABLE M_NOUYAKU (LIKE M_HIRYO INCLUDING ALL);
CREATE TABLE M_SHIZAI (LIKE M_HIRYO INCLUDING ALL);
CREATE TABLE M_SHOHIN (LIKE M_HIRYO INCLUDING ALL);

-- operators
CREATE TABLE M_OPERE (
    データブロックID varchar(40) NOT NULL,
    OPコード    int NOT NULL,
    OP名        varchar(30) NOT NULL,
    フリガナ    varchar(30),
    JAN         varchar(20),
    PRIMARY KEY (データブロックID, OPコード)
);

-- accounts
CREATE TABLE S_Accounts (
    AccountID   int PRIMARY KEY,
    AccountName varchar(40) NOT NULL,
    AccountCode varchar(20),
    JAN         varchar(20)
);

-- land ledger (rented fields and their rent)
CREATE TABLE T_TO_DY (
    データブロックID varchar(40) NOT NULL,
    ROW         int NOT NULL,
    NID         int,
    耕地番号    int,
    圃場コード  varchar(20),
    地名        varchar(40),
    地籍面積    varchar(20),
    金額        varchar(20),
    "10a単価"   numeric(14,4),
    開始日      date,
    終了日      date,
    PRIMARY KEY (データブロックID, ROW)
);

-- own company
CREATE TABLE M_JISYA (
    データブロックID varchar(40) PRIMARY KEY,
    会社名      varchar(40),
    郵便番号    varchar(10),
    住所1a      varchar(40),
    住所1b      varchar(40),
    住所2       varchar(40),
    住所3       varchar(40),
    TEL         varchar(20),
    FAX         varchar(20)
);

-- seed: one data block
INSERT INTO T_DATAFIL VALUES (1, 'みどり営農組合', 'BLOCK01');
INSERT INTO M_NOUKA (データブロックID, NID, 農家名, フリガナ, JAN, 販売顧客, 仕入れ先, 販売課税, 仕入れ課税, 販売取引, 仕入れ取引,
                     課税段階, 端数処理, 締め日１, 締め日２, 締め日３, CName, 郵便番号, 住所1, 住所2, TEL, 口座番号) VALUES
    ('BLOCK01', 101, '山田 太郎', 'ヤマダ タロウ', '2000000001011', 1, 1, 1, 1, 1, 1, 0, 0, 31, 0, 0, '組合員', '100-0001', '北海道札幌市中央区', '北1条西1丁目', '011-000-0001', '1234567'),
    ('BLOCK01', 102, '佐藤 花子', 'サトウ ハナコ', '2000000001028', 1, 1, 2, 2, 1, 1, 1, 1, 20, 0, 0, '組合員', '100-0002', '北海道旭川市', '2条通', '0166-00-0002', '2345678'),
    ('BLOCK01', 103, '鈴木 農園(有)', 'スズキ ノウエン', NULL, 1, 0, 1, 1, 0, 0, 0, 2, 31, 0, 0, '取引先', '100-0003', '北海道帯広市', NULL, '0155-00-0003', '3456789');
INSERT INTO M_HIRYO VALUES
    ('BLOCK01', 1, '化成肥料 14-14-14', '4900000000011', '肥料', '袋', 1, 2500, 2000, 1, 1, '売上高', '肥料', '仕入高', '肥料'),
    ('BLOCK01', 2, '苦土石灰', '4900000000028', '肥料', '袋', 1, 800, 600, 1, 1, '売上高', '肥料', '仕入高', '肥料');
INSERT INTO M_NOUYAKU VALUES
    ('BLOCK01', 1, '殺虫剤A', NULL, '農薬', '本', 1, 3200, 2800, 1, 2, '売上高', '農薬', '仕入高', '農薬'),
    ('BLOCK01', 2, '除草剤_100%', NULL, '農薬', '本', 1, 4500, 3900, 1, 2, '売上高', '農薬', '仕入高', '農薬');
INSERT INTO M_SHIZAI VALUES
    ('BLOCK01', 1, 'マルチフィルム', NULL, '資材', '巻', 1, 5000, 4200, 2, 3, '売上高', '資材', '仕入高', '資材'),
    ('BLOCK01', 2, '育苗箱', NULL, '資材', '枚', 1, 120, 90, 2, 3, '売上高', '資材', '仕入高', '資材');
INSERT INTO M_SHOHIN VALUES
    ('BLOCK01', 1, '米 (コシヒカリ) 10kg', NULL, '商品', '袋', 3, 4000, 3500, 3, 4, '売上高', '農産物', '仕入高', '農産物'),
    ('BLOCK01', 2, '地代', NULL, '地代', '件', 0, 0, 0, 3, 5, '売上高', '地代', '支払地代', '地代');
INSERT INTO M_OPERE VALUES
    ('BLOCK01', 1, '事務 一郎', 'ジム イチロウ', '9000000000011'),
    ('BLOCK01', 2, '経理 二子', 'ケイリ ニコ', '9000000000028');
INSERT INTO S_Accounts VALUES
    (1, '北海道銀行 本店 普通', '0116-001-1111111', '8000000000011'),
    (2, 'JAバンク 本所 当座', '9900-001-2222222', '8000000000028');
INSERT INTO T_TO_DY VALUES
    ('BLOCK01', 1, 101, 1, 'A-01', '東1線', '1500', '30000', 2000, '2026-04-01', '2027-03-31'),
    ('BLOCK01', 2, 101, 2, 'A-02', '東2線', '800', '16000', 2000, '2026-04-01', '2027-03-31'),
    ('BLOCK01', 3, 102, 1, 'B-01', '西1線', '1200', '21600', 1800, '2026-04-01', '2027-03-31'),
    ('BLOCK01', 4, 999, 1, 'Z-01', '所有者不明', '500', '5000', 1000, NULL, NULL);
INSERT INTO M_JISYA VALUES
    ('BLOCK01', 'みどり営農組合', '060-0000', '北海道札幌市', '中央区北2条', '西2丁目 営農ビル', '3階', '011-222-3333', '011-222-4444');

-- stock slips (written by StockIO.dll): header and lines
CREATE TABLE T_ZAIKO_DEN (
    データブロックID varchar(40) NOT NULL,
    伝票番号    int NOT NULL,
    処理区分    varchar(2),
    処理日      date,
    取引先コード varchar(10),
    納品先コード varchar(10),
    社員コード  varchar(10),
    摘要        varchar(30),
    PRIMARY KEY (データブロックID, 伝票番号)
);
CREATE TABLE T_ZAIKO_MEI (
    データブロックID varchar(40) NOT NULL,
    伝票番号    int NOT NULL,
    行番号      int NOT NULL,
    場所コード  varchar(10),
    区分コード  varchar(10),
    種別コード  varchar(10),
    資材区分    varchar(30),
    資材コード  varchar(10),
    資材名      varchar(30),
    単位        varchar(10),
    単価        numeric(14,4),
    数量        double precision,
    行摘要      varchar(30),
    JAN         varchar(20),
    PRIMARY KEY (データブロックID, 伝票番号, 行番号),
    FOREIGN KEY (データブロックID, 伝票番号) REFERENCES T_ZAIKO_DEN
);
