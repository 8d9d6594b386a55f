-- Stands in for the SQL Server built-ins the program's SQL uses that PostgreSQL lacks
-- (T-SQL LEN, REPLICATE, string "+" and the datetime type).
-- Applied once, when the database is set up, in the login's database: psql -f stubs/tsql_compat.sql
-- Everything goes into schema public; the ADODB stand-in puts public on the search_path after
-- the program's own schema, so the given SQL finds these unqualified.

-- LEN(x): length in characters, trailing blanks not counted (T-SQL LEN); NULL gives NULL.
CREATE FUNCTION public.len(s text) RETURNS integer
    LANGUAGE sql IMMUTABLE STRICT
    AS $$ SELECT length(rtrim(s, ' ')) $$;

-- REPLICATE(s, n): s repeated n times; NULL for a negative count, as in T-SQL.
CREATE FUNCTION public.replicate(s text, n integer) RETURNS text
    LANGUAGE sql IMMUTABLE STRICT
    AS $$ SELECT CASE WHEN n < 0 THEN NULL ELSE repeat(s, n) END $$;

-- a + b on strings: concatenation, NULL if either side is NULL (CONCAT_NULL_YIELDS_NULL).
-- varchar and unknown literals reach it through their implicit cast to text
-- (桁数統一実行: REPLICATE('0', n - LEN(IsNULL(d_tou,'')))+IsNULL(d_tou,'') and the like).
CREATE OPERATOR public.+ (LEFTARG = text, RIGHTARG = text, FUNCTION = pg_catalog.textcat);

-- datetime: CDB.To日付型 builds CAST('yyyy/MM/dd' AS datetime).
CREATE DOMAIN public.datetime AS timestamp(3) without time zone;
