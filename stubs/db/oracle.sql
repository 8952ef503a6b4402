-- 代替（stand-in）: Oracle の関数と表を PostgreSQL に用意する（Oracle.DataAccess.Client の代替が使う）。
-- setup.sh がスキーマ（src/DB/*.sql）より先に読み込む。

-- ■ Oracle 互換の関数
-- NVL(a, b): a が NULL なら b。anycompatible なので numeric と integer を混ぜられる。
CREATE OR REPLACE FUNCTION NVL(anycompatible, anycompatible) RETURNS anycompatible
    LANGUAGE sql IMMUTABLE AS 'SELECT COALESCE($1, $2)';
-- 文字の列は文字で返す。数値の既定値（NVL(B.NM, 0) など）も Oracle と同じく文字にする。
CREATE OR REPLACE FUNCTION NVL(text, text) RETURNS text
    LANGUAGE sql IMMUTABLE AS 'SELECT COALESCE($1, $2)';
CREATE OR REPLACE FUNCTION NVL(text, integer) RETURNS text
    LANGUAGE sql IMMUTABLE AS 'SELECT COALESCE($1, $2::text)';

-- DECODE(式, 値1, 結果1 [, 値2, 結果2] [, 既定]): 式が値と等しい（NULL 同士も等しい）最初の結果。
CREATE OR REPLACE FUNCTION DECODE(numeric, numeric, anycompatible) RETURNS anycompatible
    LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $1 IS NOT DISTINCT FROM $2 THEN $3 END';
CREATE OR REPLACE FUNCTION DECODE(numeric, numeric, anycompatible, anycompatible) RETURNS anycompatible
    LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $1 IS NOT DISTINCT FROM $2 THEN $3 ELSE $4 END';
CREATE OR REPLACE FUNCTION DECODE(numeric, numeric, anycompatible, numeric, anycompatible) RETURNS anycompatible
    LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $1 IS NOT DISTINCT FROM $2 THEN $3 WHEN $1 IS NOT DISTINCT FROM $4 THEN $5 END';
CREATE OR REPLACE FUNCTION DECODE(numeric, numeric, anycompatible, numeric, anycompatible, anycompatible) RETURNS anycompatible
    LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $1 IS NOT DISTINCT FROM $2 THEN $3 WHEN $1 IS NOT DISTINCT FROM $4 THEN $5 ELSE $6 END';
CREATE OR REPLACE FUNCTION DECODE(text, text, anycompatible) RETURNS anycompatible
    LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $1 IS NOT DISTINCT FROM $2 THEN $3 END';
CREATE OR REPLACE FUNCTION DECODE(text, text, anycompatible, anycompatible) RETURNS anycompatible
    LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $1 IS NOT DISTINCT FROM $2 THEN $3 ELSE $4 END';
CREATE OR REPLACE FUNCTION DECODE(text, text, anycompatible, text, anycompatible) RETURNS anycompatible
    LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $1 IS NOT DISTINCT FROM $2 THEN $3 WHEN $1 IS NOT DISTINCT FROM $4 THEN $5 END';
CREATE OR REPLACE FUNCTION DECODE(text, text, anycompatible, text, anycompatible, anycompatible) RETURNS anycompatible
    LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $1 IS NOT DISTINCT FROM $2 THEN $3 WHEN $1 IS NOT DISTINCT FROM $4 THEN $5 ELSE $6 END';

-- SELECT ... FROM DUAL 用の 1 行の表
CREATE TABLE DUAL (DUMMY varchar(1));
INSERT INTO DUAL VALUES ('X');
