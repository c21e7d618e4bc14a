-- The read functions of 資金DB: PMS's field data (圃場DB) as the program reads it.
-- @bid is the space-padded data-block id (char(40)); @pid the data block's number.
SET search_path TO 資金DB, public;

CREATE FUNCTION uf_圃場DB_取引先(p_bid text)
RETURNS TABLE (NID int, 農家名 varchar, フリガナ varchar, JAN varchar, 販売顧客 int, 仕入れ先 int,
               販売課税 int, 仕入れ課税 int, 販売取引 int, 仕入れ取引 int, 課税段階 int, 端数処理 int,
               締め日１ int, 締め日２ int, 締め日３ int, CName varchar)
LANGUAGE sql STABLE AS $$
    SELECT N.NID, N.農家名, N.フリガナ, N.JAN, N.販売顧客, N.仕入れ先, N.販売課税, N.仕入れ課税, N.販売取引,
           N.仕入れ取引, N.課税段階, N.端数処理, N.締め日１, N.締め日２, N.締め日３, N.CName
      FROM 圃場DB.M_NOUKA AS N
     WHERE rtrim(N.データブロックID) = rtrim(p_bid)
$$;

CREATE FUNCTION uf_圃場DB_商品(p_bid text)
RETURNS TABLE (区分コード smallint, 商品コード int, 商品名 varchar, 商品ＪＡＮ varchar, 商品区分名 varchar,
               単位 varchar, 消費税区分 int, 出庫単価 numeric, 入庫単価 numeric, 場所コード int, 種別コード int,
               出庫貸方科目 varchar, 出庫貸方補助 varchar, 入庫借方科目 varchar, 入庫借方補助 varchar)
LANGUAGE sql STABLE AS $$
    SELECT k, M.商品コード, M.商品名, M.商品ＪＡＮ, M.商品区分名, M.単位, M.消費税区分, M.出庫単価, M.入庫単価,
           M.場所コード, M.種別コード, M.出庫貸方科目, M.出庫貸方補助, M.入庫借方科目, M.入庫借方補助
      FROM (SELECT 0::smallint AS k, * FROM 圃場DB.M_HIRYO
            UNION ALL SELECT 1::smallint, * FROM 圃場DB.M_NOUYAKU
            UNION ALL SELECT 2::smallint, * FROM 圃場DB.M_SHIZAI
            UNION ALL SELECT 3::smallint, * FROM 圃場DB.M_SHOHIN) AS M
     WHERE rtrim(M.データブロックID) = rtrim(p_bid)
$$;

CREATE FUNCTION uf_圃場DB_社員(p_bid text)
RETURNS TABLE (OPコード int, OP名 varchar, フリガナ varchar, JAN varchar)
LANGUAGE sql STABLE AS $$
    SELECT O.OPコード, O.OP名, O.フリガナ, O.JAN FROM 圃場DB.M_OPERE AS O WHERE rtrim(O.データブロックID) = rtrim(p_bid)
$$;

CREATE FUNCTION uf_圃場DB_口座()
RETURNS TABLE (AccountID int, AccountName varchar, AccountCode varchar, JAN varchar)
LANGUAGE sql STABLE AS $$
    SELECT A.AccountID, A.AccountName, A.AccountCode, A.JAN FROM 圃場DB.S_Accounts AS A
$$;

CREATE FUNCTION uf_圃場DB_管理ファイル台帳取得()
RETURNS TABLE (data varchar, file varchar, ID int)
LANGUAGE sql STABLE AS $$
    SELECT D.data, D.file, D.ID FROM 圃場DB.T_DATAFIL AS D
$$;

-- the land-rent ledger of data block p_pid, with each field's farmer (NULL where none is found)
CREATE FUNCTION uf_土地支払い台帳(p_pid int)
RETURNS TABLE (NID int, 農家名 varchar, JAN varchar, 仕入れ取引 int, 端数処理 int, "row" int, 耕地番号 int,
               圃場コード varchar, 地名 varchar, 地籍面積 varchar, 金額 varchar, "10a単価" numeric,
               開始日 date, 終了日 date, 販売顧客 int)
LANGUAGE sql STABLE AS $$
    SELECT N.NID, N.農家名, N.JAN, N.仕入れ取引, N.端数処理, L.ROW, L.耕地番号, L.圃場コード, L.地名, L.地籍面積,
           L.金額, L."10a単価", L.開始日, L.終了日, N.販売顧客
      FROM 圃場DB.T_DATAFIL AS D
      JOIN 圃場DB.T_TO_DY AS L ON rtrim(L.データブロックID) = rtrim(D.file)
      LEFT JOIN 圃場DB.M_NOUKA AS N ON N.データブロックID = L.データブロックID AND N.NID = L.NID
     WHERE D.ID = p_pid
$$;

-- account p_koza's balance at the end of day p_day, as 口座情報一覧 runs it: the latest recorded
-- balance on or before the day (which comes before that day's movements), plus receipts and
-- deposit lines, less payments and withdrawal lines, from then through the day
CREATE FUNCTION uf_口座残高取得(p_koza int, p_day date) RETURNS int
LANGUAGE sql STABLE AS $$
    WITH base AS (
        SELECT coalesce((SELECT Z.日付 FROM T05_口座残高 AS Z WHERE Z.口座コード = p_koza AND Z.日付 <= p_day
                         ORDER BY Z.日付 DESC LIMIT 1), '0001-01-01'::date) AS since,
               coalesce((SELECT Z.残高金額 FROM T05_口座残高 AS Z WHERE Z.口座コード = p_koza AND Z.日付 <= p_day
                         ORDER BY Z.日付 DESC LIMIT 1), 0) AS amount)
    SELECT (base.amount
        + coalesce((SELECT sum(N.金額) FROM T02_入金 AS N WHERE N.口座コード = p_koza AND N.日付 BETWEEN base.since AND p_day), 0)
        - coalesce((SELECT sum(S.金額) FROM T11_出金 AS S WHERE S.口座コード = p_koza AND S.日付 BETWEEN base.since AND p_day), 0)
        + coalesce((SELECT sum(M.預り金額 - M.支払金額) FROM T04_口座明細 AS M JOIN T03_口座 AS H ON H.Ｎｏ = M.Ｎｏ
                     WHERE H.口座コード = p_koza AND M.取扱日 BETWEEN base.since AND p_day), 0))::int
      FROM base
$$;

-- a slip as 入金申込書 (p_kub 1, sale T01_売上) or 払戻請求書 (p_kub 2, purchase T10_仕入) prints
-- it: amount, product code, quantity, then the farmer's account number, postcode and address,
-- address line 2, name, phone, and two spare lines
CREATE FUNCTION uf_バーコード伝票取得(p_kub smallint, p_no int)
RETURNS TABLE (区分 smallint, Ｎｏ int, 金額 int, 商品コード int, 数量 int, 口座番号 varchar, 郵便番号 varchar,
               住所1 varchar, 住所2 varchar, 農家名 varchar, TEL varchar, 予備1 varchar, 予備2 varchar)
LANGUAGE sql STABLE AS $$
    SELECT p_kub, T.Ｎｏ, T.金額, T.商品コード, T.数量, N.口座番号, N.郵便番号, N.住所1, N.住所2, N.農家名, N.TEL,
           NULL::varchar, NULL::varchar
      FROM (SELECT * FROM T01_売上 WHERE p_kub = 1 UNION ALL SELECT * FROM T10_仕入 WHERE p_kub = 2) AS T
      LEFT JOIN 圃場DB.M_NOUKA AS N ON N.NID = T.農家顧客コード
     WHERE T.Ｎｏ = p_no
     LIMIT 1
$$;

-- the header of a settlement statement: the settlement, its 請求 and 支払, the customer's name
-- and address and the own company's, in the order 仕切書 reads them
CREATE FUNCTION uf_仕切書取得(p_no int, p_bid text)
RETURNS TABLE (Ｎｏ int, 農家顧客コード int, 終了日 date, 前回仕切 int, 消費税額 int, 今回仕切 int,
               前回請求 int, 入金金額 int, 請求繰越金額 int, 今回売上 int, 請求消費税額 int, 今回請求 int,
               前回支払 int, 出金金額 int, 支払繰越金額 int, 今回仕入 int, 支払消費税額 int, 今回支払 int,
               課税段階 smallint, 端数処理 smallint, 農家名 varchar, 郵便番号 varchar, 住所1 varchar, 住所2 varchar,
               会社名 varchar, 会社郵便番号 varchar, 会社住所1a varchar, 会社住所1b varchar, 会社住所2 varchar,
               会社住所3 varchar, 会社TEL varchar, 会社FAX varchar, 消費税額課税 int, 消費税額軽減課税 int,
               請求消費税額課税 int, 請求消費税額軽減課税 int, 支払消費税額課税 int, 支払消費税額軽減課税 int)
LANGUAGE sql STABLE AS $$
    SELECT S.Ｎｏ, S.農家顧客コード, S.終了日, S.前回仕切, S.消費税額, S.今回仕切,
           B.前回請求, B.入金金額, B.繰越金額, B.今回売上, B.消費税額, B.今回請求,
           P.前回支払, P.出金金額, P.繰越金額, P.今回仕入, P.消費税額, P.今回支払,
           S.課税段階, S.端数処理, N.農家名, N.郵便番号, N.住所1, N.住所2,
           J.会社名, J.郵便番号, J.住所1a, J.住所1b, J.住所2, J.住所3, J.TEL, J.FAX,
           S.消費税額課税, S.消費税額軽減課税, B.消費税額課税, B.消費税額軽減課税, P.消費税額課税, P.消費税額軽減課税
      FROM T09_仕切 AS S
      LEFT JOIN T07_請求 AS B ON B.Ｎｏ = S.請求Ｎｏ
      LEFT JOIN T12_支払 AS P ON P.Ｎｏ = S.支払Ｎｏ
      LEFT JOIN 圃場DB.M_NOUKA AS N ON N.NID = S.農家顧客コード AND rtrim(N.データブロックID) = rtrim(p_bid)
      LEFT JOIN 圃場DB.M_JISYA AS J ON rtrim(J.データブロックID) = rtrim(p_bid)
     WHERE S.Ｎｏ = p_no
$$;
