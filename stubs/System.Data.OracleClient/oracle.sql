-- スタンドイン: Oracle サーバーに組み込みで、プログラムの SQL が使うものを PostgreSQL に用意する。
CREATE OR REPLACE FUNCTION NVL(anycompatible, anycompatible) RETURNS anycompatible
    AS 'SELECT COALESCE($1, $2)' LANGUAGE sql IMMUTABLE;

DROP VIEW IF EXISTS DUAL;
CREATE VIEW DUAL AS SELECT 'X'::varchar AS DUMMY, date_trunc('second', LOCALTIMESTAMP) AS SYSDATE;
