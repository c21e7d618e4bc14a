-- The stored procedures of 資金DB, in PostgreSQL's dialect as the SQL Server stand-in serves them:
-- each is a function whose INOUT parameters are the procedure's OUTPUT parameters and whose
-- "return" is its RETURN value, an SPRetCode (0 success, 1 no such row, -1 parameter error,
-- -2 no key can be issued). 処理フラグ 0 inserts, 1 updates, 2 deletes.
SET search_path TO 資金DB, public;

-- Ｎｏ: a two-digit prefix × 10,000,000 + a running number, as DenNoToStr shows it (01-1, 01-2, …)
CREATE SEQUENCE Seq_T01 MINVALUE 10000001 MAXVALUE 999999999;
CREATE SEQUENCE Seq_T10 MINVALUE 10000001 MAXVALUE 999999999;
CREATE SEQUENCE Seq_T02 MINVALUE 10000001 MAXVALUE 999999999;
CREATE SEQUENCE Seq_T11 MINVALUE 10000001 MAXVALUE 999999999;

-- the next Ｎｏ of a sequence, or NULL when it is used up
CREATE FUNCTION NextＮｏ(seq regclass) RETURNS int LANGUAGE plpgsql AS $$
BEGIN
    RETURN nextval(seq);
EXCEPTION WHEN sequence_generator_limit_exceeded THEN
    RETURN NULL;
END $$;

-- sales (T01_売上) and purchases (T10_仕入) share one shape
CREATE FUNCTION 売上仕入登録(tbl text, seq regclass,
    p_処理フラグ smallint, p_入力担当者コード smallint, INOUT p_Ｎｏ int, p_日付 date, p_取引先ＪＡＮ varchar,
    p_口座ＪＡＮ varchar, p_社員ＪＡＮ varchar, p_商品ＪＡＮ varchar, p_農家顧客コード int, p_現金区分 smallint,
    p_口座コード int, p_消費税率 numeric, p_区分コード smallint, p_商品コード int, p_商品名 varchar,
    p_商品区分名 varchar, p_単位 varchar, p_単価 numeric, p_数量 int, p_金額 int, p_消費税区分 smallint,
    p_本体単価 numeric, p_消費税額 numeric, p_摘要 varchar, p_確認フラグ smallint, p_伝票番号 int,
    OUT "return" int)
LANGUAGE plpgsql AS $$
DECLARE
    n int;
BEGIN
    IF p_処理フラグ = 2 THEN
        EXECUTE format('DELETE FROM %I WHERE Ｎｏ = $1', tbl) USING p_Ｎｏ;
        GET DIAGNOSTICS n = ROW_COUNT;
        "return" := CASE WHEN n = 0 THEN 1 ELSE 0 END;
        RETURN;
    ELSIF p_処理フラグ = 0 THEN
        p_Ｎｏ := NextＮｏ(seq);
        IF p_Ｎｏ IS NULL THEN "return" := -2; RETURN; END IF;
        EXECUTE format('INSERT INTO %I (Ｎｏ, 日付) VALUES ($1, $2)', tbl) USING p_Ｎｏ, p_日付;
    ELSIF p_処理フラグ <> 1 OR p_Ｎｏ IS NULL THEN
        "return" := -1; RETURN;
    END IF;
    EXECUTE format('UPDATE %I SET 日付 = $2, 取引先ＪＡＮ = $3, 口座ＪＡＮ = $4, 社員ＪＡＮ = $5, 商品ＪＡＮ = $6,
            農家顧客コード = $7, 現金区分 = $8, 口座コード = $9, 消費税率 = $10, 区分コード = $11, 商品コード = $12,
            商品名 = $13, 商品区分名 = $14, 単位 = $15, 単価 = $16, 数量 = $17, 金額 = $18, 消費税区分 = $19,
            本体単価 = $20, 消費税額 = $21, 摘要 = $22, 確認フラグ = $23, 伝票番号 = $24, 入力担当者コード = $25,
            更新日時 = LOCALTIMESTAMP WHERE Ｎｏ = $1', tbl)
        USING p_Ｎｏ, p_日付, coalesce(p_取引先ＪＡＮ, ''), coalesce(p_口座ＪＡＮ, ''), coalesce(p_社員ＪＡＮ, ''),
              coalesce(p_商品ＪＡＮ, ''), coalesce(p_農家顧客コード, 0), coalesce(p_現金区分, 0), coalesce(p_口座コード, 0),
              coalesce(p_消費税率, 0), coalesce(p_区分コード, 0), coalesce(p_商品コード, 0), coalesce(p_商品名, ''),
              coalesce(p_商品区分名, ''), coalesce(p_単位, ''), coalesce(p_単価, 0), coalesce(p_数量, 0),
              coalesce(p_金額, 0), coalesce(p_消費税区分, 0), coalesce(p_本体単価, 0), coalesce(p_消費税額, 0),
              coalesce(p_摘要, ''), coalesce(p_確認フラグ, 0), coalesce(p_伝票番号, 0), coalesce(p_入力担当者コード, 0);
    GET DIAGNOSTICS n = ROW_COUNT;
    "return" := CASE WHEN n = 0 THEN 1 ELSE 0 END;
END $$;

CREATE FUNCTION sp_T01_売上登録(
    p_処理フラグ smallint, p_入力担当者コード smallint, INOUT p_Ｎｏ int, p_日付 date, p_取引先ＪＡＮ varchar,
    p_口座ＪＡＮ varchar, p_社員ＪＡＮ varchar, p_商品ＪＡＮ varchar, p_農家顧客コード int, p_現金区分 smallint,
    p_口座コード int, p_消費税率 numeric, p_区分コード smallint, p_商品コード int, p_商品名 varchar,
    p_商品区分名 varchar, p_単位 varchar, p_単価 numeric, p_数量 int, p_金額 int, p_消費税区分 smallint,
    p_本体単価 numeric, p_消費税額 numeric, p_摘要 varchar, p_確認フラグ smallint, p_伝票番号 int,
    OUT "return" int)
LANGUAGE sql AS $$
    SELECT * FROM 売上仕入登録('t01_売上', 'seq_t01', p_処理フラグ, p_入力担当者コード, p_Ｎｏ, p_日付, p_取引先ＪＡＮ,
        p_口座ＪＡＮ, p_社員ＪＡＮ, p_商品ＪＡＮ, p_農家顧客コード, p_現金区分, p_口座コード, p_消費税率, p_区分コード,
        p_商品コード, p_商品名, p_商品区分名, p_単位, p_単価, p_数量, p_金額, p_消費税区分, p_本体単価, p_消費税額,
        p_摘要, p_確認フラグ, p_伝票番号)
$$;

CREATE FUNCTION sp_T10_仕入登録(
    p_処理フラグ smallint, p_入力担当者コード smallint, INOUT p_Ｎｏ int, p_日付 date, p_取引先ＪＡＮ varchar,
    p_口座ＪＡＮ varchar, p_社員ＪＡＮ varchar, p_商品ＪＡＮ varchar, p_農家顧客コード int, p_現金区分 smallint,
    p_口座コード int, p_消費税率 numeric, p_区分コード smallint, p_商品コード int, p_商品名 varchar,
    p_商品区分名 varchar, p_単位 varchar, p_単価 numeric, p_数量 int, p_金額 int, p_消費税区分 smallint,
    p_本体単価 numeric, p_消費税額 numeric, p_摘要 varchar, p_確認フラグ smallint, p_伝票番号 int,
    OUT "return" int)
LANGUAGE sql AS $$
    SELECT * FROM 売上仕入登録('t10_仕入', 'seq_t10', p_処理フラグ, p_入力担当者コード, p_Ｎｏ, p_日付, p_取引先ＪＡＮ,
        p_口座ＪＡＮ, p_社員ＪＡＮ, p_商品ＪＡＮ, p_農家顧客コード, p_現金区分, p_口座コード, p_消費税率, p_区分コード,
        p_商品コード, p_商品名, p_商品区分名, p_単位, p_単価, p_数量, p_金額, p_消費税区分, p_本体単価, p_消費税額,
        p_摘要, p_確認フラグ, p_伝票番号)
$$;

-- receipts (T02_入金) and payments (T11_出金): the kind column is 入金区分 or 出金区分
CREATE FUNCTION 入出金登録(tbl text, kindColumn text, seq regclass,
    p_処理フラグ smallint, p_入力担当者コード smallint, INOUT p_Ｎｏ int, p_農家顧客コード int, p_口座コード int,
    p_日付 date, p_区分 smallint, p_金額 int, p_摘要 varchar, p_確認フラグ smallint, OUT "return" int)
LANGUAGE plpgsql AS $$
DECLARE
    n int;
BEGIN
    IF p_処理フラグ = 2 THEN
        EXECUTE format('DELETE FROM %I WHERE Ｎｏ = $1', tbl) USING p_Ｎｏ;
        GET DIAGNOSTICS n = ROW_COUNT;
        "return" := CASE WHEN n = 0 THEN 1 ELSE 0 END;
        RETURN;
    ELSIF p_処理フラグ = 0 THEN
        p_Ｎｏ := NextＮｏ(seq);
        IF p_Ｎｏ IS NULL THEN "return" := -2; RETURN; END IF;
        EXECUTE format('INSERT INTO %I (Ｎｏ) VALUES ($1)', tbl) USING p_Ｎｏ;
    ELSIF p_処理フラグ <> 1 OR p_Ｎｏ IS NULL THEN
        "return" := -1; RETURN;
    END IF;
    EXECUTE format('UPDATE %I SET 農家顧客コード = $2, 口座コード = $3, 日付 = $4, %I = $5, 金額 = $6, 摘要 = $7,
            確認フラグ = $8, 入力担当者コード = $9, 更新日時 = LOCALTIMESTAMP WHERE Ｎｏ = $1', tbl, kindColumn)
        USING p_Ｎｏ, coalesce(p_農家顧客コード, 0), coalesce(p_口座コード, 0), p_日付, coalesce(p_区分, 0),
              coalesce(p_金額, 0), coalesce(p_摘要, ''), coalesce(p_確認フラグ, 0), coalesce(p_入力担当者コード, 0);
    GET DIAGNOSTICS n = ROW_COUNT;
    "return" := CASE WHEN n = 0 THEN 1 ELSE 0 END;
END $$;

CREATE FUNCTION sp_T02_入金登録(p_処理フラグ smallint, p_入力担当者コード smallint, INOUT p_Ｎｏ int,
    p_農家顧客コード int, p_口座コード int, p_日付 date, p_入金区分 smallint, p_金額 int, p_摘要 varchar,
    p_確認フラグ smallint, OUT "return" int)
LANGUAGE sql AS $$
    SELECT * FROM 入出金登録('t02_入金', '入金区分', 'seq_t02', p_処理フラグ, p_入力担当者コード, p_Ｎｏ,
        p_農家顧客コード, p_口座コード, p_日付, p_入金区分, p_金額, p_摘要, p_確認フラグ)
$$;

CREATE FUNCTION sp_T11_出金登録(p_処理フラグ smallint, p_入力担当者コード smallint, INOUT p_Ｎｏ int,
    p_農家顧客コード int, p_口座コード int, p_日付 date, p_出金区分 smallint, p_金額 int, p_摘要 varchar,
    p_確認フラグ smallint, OUT "return" int)
LANGUAGE sql AS $$
    SELECT * FROM 入出金登録('t11_出金', '出金区分', 'seq_t11', p_処理フラグ, p_入力担当者コード, p_Ｎｏ,
        p_農家顧客コード, p_口座コード, p_日付, p_出金区分, p_金額, p_摘要, p_確認フラグ)
$$;

-- bank-statement imports: the header (T03_口座); deleting it removes its lines
CREATE SEQUENCE Seq_T03 MINVALUE 10000001 MAXVALUE 999999999;

CREATE FUNCTION sp_T03_口座登録(p_処理フラグ smallint, p_入力担当者コード smallint, INOUT p_Ｎｏ int, p_口座コード int,
    p_日付 date, p_明細数 int, p_入金金額 int, p_出金金額 int, p_摘要 varchar, p_年 smallint, OUT "return" int)
LANGUAGE plpgsql AS $$
BEGIN
    IF p_処理フラグ = 0 THEN
        IF p_日付 IS NULL THEN "return" := -1; RETURN; END IF;
        p_Ｎｏ := NextＮｏ('seq_t03');
        IF p_Ｎｏ IS NULL THEN "return" := -2; RETURN; END IF;
        INSERT INTO T03_口座 (Ｎｏ, 口座コード, 日付, 明細数, 入金金額, 出金金額, 摘要, 年, 入力担当者コード)
        VALUES (p_Ｎｏ, coalesce(p_口座コード, 0), p_日付, coalesce(p_明細数, 0), coalesce(p_入金金額, 0),
                coalesce(p_出金金額, 0), coalesce(p_摘要, ''), coalesce(p_年, 0), coalesce(p_入力担当者コード, 0));
        "return" := 0;
    ELSIF p_処理フラグ = 2 THEN
        DELETE FROM T04_口座明細 WHERE Ｎｏ = p_Ｎｏ;
        DELETE FROM T03_口座 WHERE Ｎｏ = p_Ｎｏ;
        "return" := CASE WHEN FOUND THEN 0 ELSE 1 END;
    ELSE
        "return" := -1;
    END IF;
END $$;

-- a line of an import (T04_口座明細), keyed by (Ｎｏ, 明細Ｎｏ)
CREATE FUNCTION sp_T04_口座明細登録(p_処理フラグ smallint, p_入力担当者コード smallint, p_Ｎｏ int, p_明細Ｎｏ smallint,
    p_番号 varchar, p_明細区分 varchar, p_取扱日付 varchar, p_起算日 varchar, p_お支払金額 varchar, p_お預り金額 varchar,
    p_取引区分 varchar, p_摘要 varchar, p_農家顧客コード int, p_取扱日 date, p_支払金額 int, p_預り金額 int,
    p_確認フラグ smallint, p_区分コード smallint, p_商品コード int, p_商品数量 smallint, p_商品名 varchar,
    p_入出金区分 smallint, p_伝票Ｎｏ int, p_残高金額 int, OUT "return" int)
LANGUAGE plpgsql AS $$
BEGIN
    IF p_処理フラグ <> 0 OR p_Ｎｏ IS NULL OR p_明細Ｎｏ IS NULL OR p_取扱日 IS NULL THEN
        "return" := -1; RETURN;
    END IF;
    IF EXISTS (SELECT 1 FROM T04_口座明細 WHERE Ｎｏ = p_Ｎｏ AND 明細Ｎｏ = p_明細Ｎｏ) THEN
        "return" := 2; RETURN;
    END IF;
    INSERT INTO T04_口座明細 (Ｎｏ, 明細Ｎｏ, 番号, 明細区分, 取扱日付, 起算日, お支払金額, お預り金額, 取引区分, 摘要,
        農家顧客コード, 取扱日, 支払金額, 預り金額, 確認フラグ, 区分コード, 商品コード, 商品数量, 商品名, 入出金区分, 伝票Ｎｏ,
        残高金額, 入力担当者コード)
    VALUES (p_Ｎｏ, p_明細Ｎｏ, coalesce(p_番号, ''), coalesce(p_明細区分, ''), coalesce(p_取扱日付, ''), coalesce(p_起算日, ''),
        coalesce(p_お支払金額, ''), coalesce(p_お預り金額, ''), coalesce(p_取引区分, ''), coalesce(p_摘要, ''),
        coalesce(p_農家顧客コード, 0), p_取扱日, coalesce(p_支払金額, 0), coalesce(p_預り金額, 0), coalesce(p_確認フラグ, 0),
        coalesce(p_区分コード, 0), coalesce(p_商品コード, 0), coalesce(p_商品数量, 0), coalesce(p_商品名, ''),
        coalesce(p_入出金区分, 0), coalesce(p_伝票Ｎｏ, 0), coalesce(p_残高金額, 0), coalesce(p_入力担当者コード, 0));
    "return" := 0;
END $$;

-- a line's farmer, confirmation, product, quantity and name
CREATE FUNCTION sp_T04_口座明細更新(p_入力担当者コード smallint, p_Ｎｏ int, p_明細Ｎｏ smallint, p_農家顧客コード int,
    p_確認フラグ smallint, p_区分コード smallint, p_商品コード int, p_商品数量 smallint, p_商品名 varchar, OUT "return" int)
LANGUAGE plpgsql AS $$
BEGIN
    UPDATE T04_口座明細 SET 農家顧客コード = coalesce(p_農家顧客コード, 0), 確認フラグ = coalesce(p_確認フラグ, 0),
           区分コード = coalesce(p_区分コード, 0), 商品コード = coalesce(p_商品コード, 0), 商品数量 = coalesce(p_商品数量, 0),
           商品名 = coalesce(p_商品名, ''), 入力担当者コード = coalesce(p_入力担当者コード, 0), 更新日時 = LOCALTIMESTAMP
     WHERE Ｎｏ = p_Ｎｏ AND 明細Ｎｏ = p_明細Ｎｏ;
    "return" := CASE WHEN FOUND THEN 0 ELSE 1 END;
END $$;
