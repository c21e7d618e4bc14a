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

-- settlements: the billing (T07_請求) and payment (T12_支払) headers, their lines (T08, T13) and
-- the settlement (T09_仕切); the two headers differ only in the names of five columns
CREATE SEQUENCE Seq_T07 MINVALUE 10000001 MAXVALUE 999999999;
CREATE SEQUENCE Seq_T12 MINVALUE 10000001 MAXVALUE 999999999;
CREATE SEQUENCE Seq_T09 MINVALUE 10000001 MAXVALUE 999999999;

CREATE FUNCTION 請求支払登録(tbl text, seq regclass, cols text[],
    p_処理フラグ smallint, p_入力担当者コード smallint, p_農家顧客コード int, INOUT p_Ｎｏ int, p_開始日 date,
    p_前回 int, p_入出金 int, p_繰越金額 int, p_今回取引 int, p_消費税額 int, p_今回 int, p_取引 smallint,
    p_終了日 date, p_計算実行日時 timestamp, p_課税段階 smallint, p_端数処理 smallint, p_締め日１ smallint,
    p_締め日２ smallint, p_締め日３ smallint, p_確認フラグ smallint, p_課税金額 int, p_軽減課税金額 int,
    p_非課税金額 int, p_消費税額課税 int, p_消費税額軽減課税 int, OUT "return" int)
LANGUAGE plpgsql AS $$
BEGIN
    IF p_処理フラグ <> 0 OR p_開始日 IS NULL OR p_終了日 IS NULL THEN "return" := -1; RETURN; END IF;
    p_Ｎｏ := NextＮｏ(seq);
    IF p_Ｎｏ IS NULL THEN "return" := -2; RETURN; END IF;
    EXECUTE format('INSERT INTO %I (Ｎｏ, 農家顧客コード, 開始日, 終了日, %I, %I, 繰越金額, %I, 消費税額, %I, %I,
            計算実行日時, 課税段階, 端数処理, 締め日１, 締め日２, 締め日３, 確認フラグ, 課税金額, 軽減課税金額, 非課税金額,
            消費税額課税, 消費税額軽減課税, 入力担当者コード)
            VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13, $14, $15, $16, $17, $18, $19, $20, $21, $22, $23, $24)',
            tbl, cols[1], cols[2], cols[3], cols[4], cols[5])
        USING p_Ｎｏ, coalesce(p_農家顧客コード, 0), p_開始日, p_終了日, coalesce(p_前回, 0), coalesce(p_入出金, 0),
              coalesce(p_繰越金額, 0), coalesce(p_今回取引, 0), coalesce(p_消費税額, 0), coalesce(p_今回, 0),
              coalesce(p_取引, 0), p_計算実行日時, coalesce(p_課税段階, 0), coalesce(p_端数処理, 0), coalesce(p_締め日１, 0),
              coalesce(p_締め日２, 0), coalesce(p_締め日３, 0), coalesce(p_確認フラグ, 0), coalesce(p_課税金額, 0),
              coalesce(p_軽減課税金額, 0), coalesce(p_非課税金額, 0), coalesce(p_消費税額課税, 0),
              coalesce(p_消費税額軽減課税, 0), coalesce(p_入力担当者コード, 0);
    "return" := 0;
END $$;

CREATE FUNCTION sp_T07_請求登録(p_処理フラグ smallint, p_入力担当者コード smallint, p_農家顧客コード int, INOUT p_Ｎｏ int,
    p_開始日 date, p_前回請求 int, p_入金金額 int, p_繰越金額 int, p_今回売上 int, p_消費税額 int, p_今回請求 int,
    p_販売取引 smallint, p_終了日 date, p_計算実行日時 timestamp, p_課税段階 smallint, p_端数処理 smallint,
    p_締め日１ smallint, p_締め日２ smallint, p_締め日３ smallint, p_確認フラグ smallint, p_課税金額 int,
    p_軽減課税金額 int, p_非課税金額 int, p_消費税額課税 int, p_消費税額軽減課税 int, OUT "return" int)
LANGUAGE sql AS $$
    SELECT * FROM 請求支払登録('t07_請求', 'seq_t07', ARRAY['前回請求', '入金金額', '今回売上', '今回請求', '販売取引'],
        p_処理フラグ, p_入力担当者コード, p_農家顧客コード, p_Ｎｏ, p_開始日, p_前回請求, p_入金金額, p_繰越金額, p_今回売上,
        p_消費税額, p_今回請求, p_販売取引, p_終了日, p_計算実行日時, p_課税段階, p_端数処理, p_締め日１, p_締め日２, p_締め日３,
        p_確認フラグ, p_課税金額, p_軽減課税金額, p_非課税金額, p_消費税額課税, p_消費税額軽減課税)
$$;

CREATE FUNCTION sp_T12_支払登録(p_処理フラグ smallint, p_入力担当者コード smallint, p_農家顧客コード int, INOUT p_Ｎｏ int,
    p_開始日 date, p_前回支払 int, p_出金金額 int, p_繰越金額 int, p_今回仕入 int, p_消費税額 int, p_今回支払 int,
    p_仕入取引 smallint, p_終了日 date, p_計算実行日時 timestamp, p_課税段階 smallint, p_端数処理 smallint,
    p_締め日１ smallint, p_締め日２ smallint, p_締め日３ smallint, p_確認フラグ smallint, p_課税金額 int,
    p_軽減課税金額 int, p_非課税金額 int, p_消費税額課税 int, p_消費税額軽減課税 int, OUT "return" int)
LANGUAGE sql AS $$
    SELECT * FROM 請求支払登録('t12_支払', 'seq_t12', ARRAY['前回支払', '出金金額', '今回仕入', '今回支払', '仕入取引'],
        p_処理フラグ, p_入力担当者コード, p_農家顧客コード, p_Ｎｏ, p_開始日, p_前回支払, p_出金金額, p_繰越金額, p_今回仕入,
        p_消費税額, p_今回支払, p_仕入取引, p_終了日, p_計算実行日時, p_課税段階, p_端数処理, p_締め日１, p_締め日２, p_締め日３,
        p_確認フラグ, p_課税金額, p_軽減課税金額, p_非課税金額, p_消費税額課税, p_消費税額軽減課税)
$$;

-- a line of a billing (T08) or payment (T13) header; 2 when (Ｎｏ, 行番号) exists
CREATE FUNCTION 明細登録(tbl text, p_処理フラグ smallint, p_Ｎｏ int, p_行番号 int, p_印字区分 smallint, p_日付 date,
    p_伝票Ｎｏ int, p_商品コード int, p_商品名 varchar, p_数量 int, p_単価 numeric, p_金額 int, p_摘要 varchar,
    p_単位 varchar, p_消費税区分 smallint, OUT "return" int)
LANGUAGE plpgsql AS $$
BEGIN
    IF p_処理フラグ <> 0 OR p_Ｎｏ IS NULL OR p_行番号 IS NULL THEN "return" := -1; RETURN; END IF;
    EXECUTE format('INSERT INTO %I (Ｎｏ, 行番号, 印字区分, 日付, 伝票Ｎｏ, 商品コード, 商品名, 数量, 単価, 金額, 摘要, 単位, 消費税区分)
            VALUES ($1, $2, $3, $4, $5, $6, $7, $8, $9, $10, $11, $12, $13)', tbl)
        USING p_Ｎｏ, p_行番号, coalesce(p_印字区分, 0), p_日付, coalesce(p_伝票Ｎｏ, 0), coalesce(p_商品コード, 0),
              coalesce(p_商品名, ''), coalesce(p_数量, 0), coalesce(p_単価, 0), coalesce(p_金額, 0), coalesce(p_摘要, ''),
              coalesce(p_単位, ''), p_消費税区分;
    "return" := 0;
EXCEPTION WHEN unique_violation THEN
    "return" := 2;
END $$;

CREATE FUNCTION sp_T08_請求明細登録(p_処理フラグ smallint, p_入力担当者コード smallint, p_Ｎｏ int, p_行番号 int,
    p_印字区分 smallint, p_日付 date, p_伝票Ｎｏ int, p_商品コード int, p_商品名 varchar, p_数量 int, p_単価 numeric,
    p_金額 int, p_摘要 varchar, p_単位 varchar, p_消費税区分 smallint, OUT "return" int)
LANGUAGE sql AS $$
    SELECT 明細登録('t08_請求明細', p_処理フラグ, p_Ｎｏ, p_行番号, p_印字区分, p_日付, p_伝票Ｎｏ, p_商品コード, p_商品名,
        p_数量, p_単価, p_金額, p_摘要, p_単位, p_消費税区分)
$$;

CREATE FUNCTION sp_T13_支払明細登録(p_処理フラグ smallint, p_入力担当者コード smallint, p_Ｎｏ int, p_行番号 int,
    p_印字区分 smallint, p_日付 date, p_伝票Ｎｏ int, p_商品コード int, p_商品名 varchar, p_数量 int, p_単価 numeric,
    p_金額 int, p_摘要 varchar, p_単位 varchar, p_消費税区分 smallint, OUT "return" int)
LANGUAGE sql AS $$
    SELECT 明細登録('t13_支払明細', p_処理フラグ, p_Ｎｏ, p_行番号, p_印字区分, p_日付, p_伝票Ｎｏ, p_商品コード, p_商品名,
        p_数量, p_単価, p_金額, p_摘要, p_単位, p_消費税区分)
$$;

-- the settlement; deleting it also removes the billing and payment it links, with their lines,
-- so that its period can be calculated again
CREATE FUNCTION sp_T09_仕切登録(p_処理フラグ smallint, p_入力担当者コード smallint, p_農家顧客コード int, INOUT p_Ｎｏ int,
    p_開始日 date, p_終了日 date, p_前回仕切 int, p_入出金額 int, p_繰越金額 int, p_今回取引 int, p_消費税額 int,
    p_今回仕切 int, p_計算実行日時 timestamp, p_販売取引 smallint, p_仕入取引 smallint, p_課税段階 smallint,
    p_端数処理 smallint, p_締め日１ smallint, p_締め日２ smallint, p_締め日３ smallint, p_確認フラグ smallint,
    p_請求Ｎｏ int, p_支払Ｎｏ int, p_課税金額 int, p_軽減課税金額 int, p_非課税金額 int, p_消費税額課税 int,
    p_消費税額軽減課税 int, OUT "return" int)
LANGUAGE plpgsql AS $$
DECLARE
    s T09_仕切%ROWTYPE;
BEGIN
    IF p_処理フラグ = 2 THEN
        DELETE FROM T09_仕切 WHERE Ｎｏ = p_Ｎｏ RETURNING * INTO s;
        IF NOT FOUND THEN "return" := 1; RETURN; END IF;
        DELETE FROM T07_請求 WHERE Ｎｏ = s.請求Ｎｏ;
        DELETE FROM T12_支払 WHERE Ｎｏ = s.支払Ｎｏ;
        "return" := 0;
        RETURN;
    END IF;
    IF p_処理フラグ <> 0 OR p_開始日 IS NULL OR p_終了日 IS NULL THEN "return" := -1; RETURN; END IF;
    p_Ｎｏ := NextＮｏ('seq_t09');
    IF p_Ｎｏ IS NULL THEN "return" := -2; RETURN; END IF;
    INSERT INTO T09_仕切 (Ｎｏ, 農家顧客コード, 開始日, 終了日, 前回仕切, 入出金額, 繰越金額, 今回取引, 消費税額, 今回仕切,
        課税金額, 軽減課税金額, 非課税金額, 消費税額課税, 消費税額軽減課税, 請求Ｎｏ, 支払Ｎｏ, 販売取引, 仕入取引, 課税段階,
        端数処理, 締め日１, 締め日２, 締め日３, 確認フラグ, 計算実行日時, 入力担当者コード)
    VALUES (p_Ｎｏ, coalesce(p_農家顧客コード, 0), p_開始日, p_終了日, coalesce(p_前回仕切, 0), coalesce(p_入出金額, 0),
        coalesce(p_繰越金額, 0), coalesce(p_今回取引, 0), coalesce(p_消費税額, 0), coalesce(p_今回仕切, 0),
        coalesce(p_課税金額, 0), coalesce(p_軽減課税金額, 0), coalesce(p_非課税金額, 0), coalesce(p_消費税額課税, 0),
        coalesce(p_消費税額軽減課税, 0), coalesce(p_請求Ｎｏ, 0), coalesce(p_支払Ｎｏ, 0), coalesce(p_販売取引, 0),
        coalesce(p_仕入取引, 0), coalesce(p_課税段階, 0), coalesce(p_端数処理, 0), coalesce(p_締め日１, 0),
        coalesce(p_締め日２, 0), coalesce(p_締め日３, 0), coalesce(p_確認フラグ, 0), p_計算実行日時,
        coalesce(p_入力担当者コード, 0));
    "return" := 0;
END $$;

-- recorded account balances (T05_口座残高), keyed by (口座コード, 日付); 1 and 2 find the row by
-- the old key, and 2 (KeyExists) answers a new key that is taken
CREATE FUNCTION sp_T05_口座残高登録(p_処理フラグ smallint, p_入力担当者コード smallint, p_旧口座コード int, p_旧日付 date,
    p_口座コード int, p_日付 date, p_残高金額 int, p_摘要 varchar, OUT "return" int)
LANGUAGE plpgsql AS $$
BEGIN
    IF p_処理フラグ = 2 THEN
        DELETE FROM T05_口座残高 WHERE 口座コード = p_旧口座コード AND 日付 = p_旧日付;
        "return" := CASE WHEN FOUND THEN 0 ELSE 1 END;
        RETURN;
    END IF;
    IF p_日付 IS NULL OR p_口座コード IS NULL OR p_処理フラグ NOT IN (0, 1) THEN "return" := -1; RETURN; END IF;
    IF p_処理フラグ = 1 AND NOT EXISTS (SELECT 1 FROM T05_口座残高 WHERE 口座コード = p_旧口座コード AND 日付 = p_旧日付) THEN
        "return" := 1; RETURN;
    END IF;
    IF EXISTS (SELECT 1 FROM T05_口座残高 WHERE 口座コード = p_口座コード AND 日付 = p_日付
               AND NOT (p_処理フラグ = 1 AND 口座コード = p_旧口座コード AND 日付 = p_旧日付)) THEN
        "return" := 2; RETURN;
    END IF;
    IF p_処理フラグ = 0 THEN
        INSERT INTO T05_口座残高 (口座コード, 日付, 残高金額, 摘要, 入力担当者コード)
        VALUES (p_口座コード, p_日付, coalesce(p_残高金額, 0), coalesce(p_摘要, ''), coalesce(p_入力担当者コード, 0));
    ELSE
        UPDATE T05_口座残高 SET 口座コード = p_口座コード, 日付 = p_日付, 残高金額 = coalesce(p_残高金額, 0),
               摘要 = coalesce(p_摘要, ''), 入力担当者コード = coalesce(p_入力担当者コード, 0), 更新日時 = LOCALTIMESTAMP
         WHERE 口座コード = p_旧口座コード AND 日付 = p_旧日付;
    END IF;
    "return" := 0;
END $$;
