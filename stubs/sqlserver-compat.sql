-- Stand-in for SQL Server: objects that let its SQL run unchanged on PostgreSQL 15, which stands in for it.
-- Loaded by stubs/start-db.sh as postgres into database labelprint before db/schema.sql.

-- =============================================================================================
-- Compatibility objects so that the MSSQLServer-branch SQL of the shipping-history module runs
-- unchanged on PostgreSQL 15.  Every statement below was executed and exercised against a
-- scratch database.
-- Idempotent: safe to run more than once.  Objects go to schema "public"; that schema must be on
-- the application's search_path (functions/operators are looked up through search_path).
-- Run as the owner of the schema (the implicit CAST in section 5 needs superuser or type owner).
-- =============================================================================================

-- 1. ISNULL(a, b)  (Ent.vb:155,170,184,195,209,223,241,255,269,312,326,503,514,537,540)
--    anycompatible (PG13+) lets isnull(varchar_col, '') / isnull(numeric_col, 0) /
--    isnull(char_col, '0') resolve without casts.  SQL-language body is inlined by the planner.
--    Note: "ISNULL" is also a PostgreSQL postfix keyword (x ISNULL); the call form isnull(a,b)
--    still parses as a function call, and the postfix form keeps working.
CREATE OR REPLACE FUNCTION public.isnull(anycompatible, anycompatible)
  RETURNS anycompatible
  LANGUAGE sql IMMUTABLE PARALLEL SAFE
  AS $$ SELECT coalesce($1, $2) $$;

-- 2. String concatenation with "+"  (Ent.vb:195,209,223,241,255,269,312,326)
--    textcat is STRICT, so NULL + 'x' = NULL, as in T-SQL with CONCAT_NULL_YIELDS_NULL ON.
--    varchar and char(n) operands reach it through the implicit casts to text (char(n) loses its
--    trailing pad, unlike T-SQL).  Numeric "+" is unaffected (exact-match operators win).
DROP OPERATOR IF EXISTS public.+ (text, text);
CREATE OPERATOR public.+ (LEFTARG = text, RIGHTARG = text, FUNCTION = pg_catalog.textcat);

-- 3. GETDATE()  (only needed if SqlHelper.ConvertSqlDate() returns "GETDATE()" for MSSQLServer;
--    used at Ent.vb:761, 980, 1361).  Local time of the session TimeZone, datetime precision.
CREATE OR REPLACE FUNCTION public.getdate()
  RETURNS timestamp(3)
  LANGUAGE sql STABLE PARALLEL SAFE
  AS $$ SELECT statement_timestamp()::timestamp(3) $$;

-- 4. Trailing-space-insensitive equality between char(n) columns and text values.
--    Needed when the padded ID columns (com_member_id char(8), com_pc_id char(4),
--    login_group_id / login_user_id char(30), moto_* / saki_* / syu_* counterparts) are declared
--    char(n) -- which is required because the code compares them both with padded values
--    (SystemContext IDs) and with trimmed values (login-user drop-down, VALUE_MEMBER split).
--    Literals already compare pad-insensitively against char(n); text-typed parameters
--    (PreparedQuery SetString -> provider "text") do NOT without these operators
--    (UpdateTable :cnd_* at Ent.vb:2236-2252 then silently update 0 rows).
--    The bodies are inlined to a bpchar comparison, so primary-key indexes are still used.
CREATE OR REPLACE FUNCTION public.compat_bpchar_eq_text(bpchar, text) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT PARALLEL SAFE AS $$ SELECT $1 = $2::bpchar $$;
CREATE OR REPLACE FUNCTION public.compat_text_eq_bpchar(text, bpchar) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT PARALLEL SAFE AS $$ SELECT $1::bpchar = $2 $$;
CREATE OR REPLACE FUNCTION public.compat_bpchar_ne_text(bpchar, text) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT PARALLEL SAFE AS $$ SELECT $1 <> $2::bpchar $$;
CREATE OR REPLACE FUNCTION public.compat_text_ne_bpchar(text, bpchar) RETURNS boolean
  LANGUAGE sql IMMUTABLE STRICT PARALLEL SAFE AS $$ SELECT $1::bpchar <> $2 $$;

DROP OPERATOR IF EXISTS public.=  (bpchar, text);
DROP OPERATOR IF EXISTS public.=  (text, bpchar);
DROP OPERATOR IF EXISTS public.<> (bpchar, text);
DROP OPERATOR IF EXISTS public.<> (text, bpchar);
CREATE OPERATOR public.=  (LEFTARG = bpchar, RIGHTARG = text, FUNCTION = public.compat_bpchar_eq_text,
  COMMUTATOR = =,  NEGATOR = <>, RESTRICT = eqsel,  JOIN = eqjoinsel);
CREATE OPERATOR public.=  (LEFTARG = text, RIGHTARG = bpchar, FUNCTION = public.compat_text_eq_bpchar,
  COMMUTATOR = =,  NEGATOR = <>, RESTRICT = eqsel,  JOIN = eqjoinsel);
CREATE OPERATOR public.<> (LEFTARG = bpchar, RIGHTARG = text, FUNCTION = public.compat_bpchar_ne_text,
  COMMUTATOR = <>, NEGATOR = =,  RESTRICT = neqsel, JOIN = neqjoinsel);
CREATE OPERATOR public.<> (LEFTARG = text, RIGHTARG = bpchar, FUNCTION = public.compat_text_ne_bpchar,
  COMMUTATOR = <>, NEGATOR = =,  RESTRICT = neqsel, JOIN = neqjoinsel);

-- 5. N'...' literals compared with datetime columns.
--    Only needed if SqlHelper.GetSqlCharForString() emits N'...' for MSSQLServer.  PostgreSQL
--    accepts N'...' but types it as character (bpchar), and "timestamp >= character" has no
--    operator; this affects T070DpcPlnTrxHer_3.toroku_ymd (Ent.vb:112,121) and koshin_ymd
--    (Ent.vb:472).  Harmless for the plain-quote case (all tests pass with it present).
DO $$
BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_cast
                 WHERE castsource = 'bpchar'::regtype AND casttarget = 'timestamp'::regtype) THEN
    CREATE CAST (bpchar AS timestamp without time zone) WITH INOUT AS IMPLICIT;
  END IF;
END $$;

-- 6. Not objects, but settings the emulation depends on (uncomment / adapt):
--    GETDATE() in SQL Server returns server-local time; PostgreSQL uses the session TimeZone
--    (this cluster defaults to Etc/UTC).
-- DO $$ BEGIN EXECUTE format('ALTER DATABASE %I SET timezone = %L', current_database(), 'Asia/Tokyo'); END $$;
--    'yyyy/MM/dd' and 'yyyy/MM/dd HH:mm[:ss]' strings parse as Y/M/D under any DateStyle
--    (first field has 4 digits); nothing to set.

-- 7. NOT needed by the visible source, listed for helper output that might contain them
--    (tested in a rolled-back transaction):
-- CREATE OR REPLACE FUNCTION public.len(text) RETURNS integer LANGUAGE sql IMMUTABLE AS $$ SELECT length(rtrim($1)) $$;
-- CREATE DOMAIN public.datetime AS timestamp(3);      -- makes CAST(x AS DATETIME) work
--    CONVERT(type, expr, style), TOP n, [bracket] identifiers, CAST(x AS NVARCHAR(n)) and
--    "SELECT alias = expr" can NOT be made to run unchanged (parser-level; no object helps).
