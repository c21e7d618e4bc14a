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
