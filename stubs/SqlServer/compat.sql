-- SQL Server stand-in: the T-SQL built-in functions and operators that PostgreSQL lacks, defined once
-- in schema compat of every catalog (search_path dbo, compat, public). Applied by the stand-in when
-- it first opens a catalog (stubs/SqlServer/Session.vb); safe to run again.
CREATE EXTENSION IF NOT EXISTS citext WITH SCHEMA public;
CREATE SCHEMA IF NOT EXISTS dbo;
CREATE SCHEMA IF NOT EXISTS compat;
SET search_path = compat, public;

-- bit is boolean: 1/0 go into it as in SQL Server, and it compares with 1 and 0.
UPDATE pg_catalog.pg_cast SET castcontext = 'a' WHERE castsource = 'int4'::regtype AND casttarget = 'bool'::regtype;
CREATE OR REPLACE FUNCTION bit_eq(boolean, integer) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1 = ($2 <> 0)';
CREATE OR REPLACE FUNCTION bit_ne(boolean, integer) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1 <> ($2 <> 0)';
CREATE OR REPLACE FUNCTION bit_eq(integer, boolean) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT ($1 <> 0) = $2';
CREATE OR REPLACE FUNCTION bit_ne(integer, boolean) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT ($1 <> 0) <> $2';

-- Text: + joins strings; =, <> and LIKE ignore case and trailing spaces (the stand-in puts pg_catalog
-- after compat on the search path); a string compares with a number as a number.
CREATE OR REPLACE FUNCTION str_eq(citext, citext) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT public.citext_eq(rtrim($1::text)::citext, rtrim($2::text)::citext)';
CREATE OR REPLACE FUNCTION str_ne(citext, citext) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT NOT public.citext_eq(rtrim($1::text)::citext, rtrim($2::text)::citext)';
CREATE OR REPLACE FUNCTION text_eq(text, text) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT lower(rtrim($1)) OPERATOR(pg_catalog.=) lower(rtrim($2))';
CREATE OR REPLACE FUNCTION text_ne(text, text) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT lower(rtrim($1)) OPERATOR(pg_catalog.<>) lower(rtrim($2))';
CREATE OR REPLACE FUNCTION text_like(text, text) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1 OPERATOR(pg_catalog.~~*) $2';
CREATE OR REPLACE FUNCTION text_notlike(text, text) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1 OPERATOR(pg_catalog.!~~*) $2';
-- Runs one CREATE OPERATOR unless that operator is there already.
CREATE OR REPLACE FUNCTION create_once(ddl text) RETURNS void LANGUAGE plpgsql AS $$
BEGIN EXECUTE ddl; EXCEPTION WHEN duplicate_function OR duplicate_object THEN NULL; END $$;
SELECT create_once('CREATE OPERATOR compat.+ (LEFTARG = text, RIGHTARG = text, FUNCTION = pg_catalog.textcat)');
SELECT create_once('CREATE OPERATOR compat.= (LEFTARG = citext, RIGHTARG = citext, FUNCTION = compat.str_eq, COMMUTATOR = =, NEGATOR = <>)');
SELECT create_once('CREATE OPERATOR compat.<> (LEFTARG = citext, RIGHTARG = citext, FUNCTION = compat.str_ne, COMMUTATOR = <>, NEGATOR = =)');
SELECT create_once('CREATE OPERATOR compat.= (LEFTARG = text, RIGHTARG = text, FUNCTION = compat.text_eq, COMMUTATOR = =, NEGATOR = <>)');
SELECT create_once('CREATE OPERATOR compat.<> (LEFTARG = text, RIGHTARG = text, FUNCTION = compat.text_ne, COMMUTATOR = <>, NEGATOR = =)');
SELECT create_once('CREATE OPERATOR compat.~~ (LEFTARG = text, RIGHTARG = text, FUNCTION = compat.text_like, NEGATOR = !~~)');
SELECT create_once('CREATE OPERATOR compat.!~~ (LEFTARG = text, RIGHTARG = text, FUNCTION = compat.text_notlike, NEGATOR = ~~)');
SELECT create_once(format('CREATE OPERATOR compat.%s (LEFTARG = %s, RIGHTARG = %s, FUNCTION = compat.%s)', o, l, r, CASE o WHEN '=' THEN 'bit_eq' ELSE 'bit_ne' END))
  FROM unnest(ARRAY['=', '<>']) o, (VALUES ('boolean', 'integer'), ('integer', 'boolean')) v(l, r);
DO $$
DECLARE o text; t text;
BEGIN
  FOREACH o IN ARRAY ARRAY['=', '<>', '<', '>', '<=', '>='] LOOP
    FOREACH t IN ARRAY ARRAY['numeric', 'timestamp'] LOOP
      EXECUTE format('CREATE OR REPLACE FUNCTION compat.%I(text, %s) RETURNS boolean LANGUAGE sql IMMUTABLE AS %L', 's' || t || md5(o), t, 'SELECT $1::' || t || ' ' || o || ' $2');
      EXECUTE format('CREATE OR REPLACE FUNCTION compat.%I(%s, text) RETURNS boolean LANGUAGE sql IMMUTABLE AS %L', t || 's' || md5(o), t, 'SELECT $1 ' || o || ' $2::' || t);
      PERFORM compat.create_once(format('CREATE OPERATOR compat.%s (LEFTARG = text, RIGHTARG = %s, FUNCTION = compat.%I)', o, t, 's' || t || md5(o)));
      PERFORM compat.create_once(format('CREATE OPERATOR compat.%s (LEFTARG = %s, RIGHTARG = text, FUNCTION = compat.%I)', o, t, t || 's' || md5(o)));
    END LOOP;
  END LOOP;
END $$;

-- Result column names as CREATE TABLE wrote them (the stand-in reads and fills it).
CREATE TABLE IF NOT EXISTS colnames (name text PRIMARY KEY, written text NOT NULL);

-- SET IDENTITY_INSERT t OFF: the identity counter goes past the values given meanwhile.
CREATE OR REPLACE FUNCTION identity_sync(t regclass) RETURNS void LANGUAGE plpgsql AS $$
DECLARE c text; m bigint;
BEGIN
  FOR c IN SELECT attname FROM pg_attribute WHERE attrelid = t AND attidentity <> '' LOOP
    EXECUTE format('SELECT max(%I) FROM %s', c, t) INTO m;
    IF m IS NOT NULL THEN PERFORM setval(pg_get_serial_sequence(t::text, c), m); END IF;
  END LOOP;
END $$;

-- Identity of the last row inserted in this session (@@IDENTITY, SCOPE_IDENTITY()).
CREATE OR REPLACE FUNCTION scope_identity() RETURNS numeric(38,0) LANGUAGE plpgsql VOLATILE AS $$
BEGIN RETURN lastval(); EXCEPTION WHEN OTHERS THEN RETURN NULL; END $$;
CREATE OR REPLACE FUNCTION ident_current(t text) RETURNS numeric(38,0) LANGUAGE plpgsql VOLATILE AS $$
DECLARE s text := pg_get_serial_sequence(t, (SELECT attname FROM pg_attribute WHERE attrelid = t::regclass AND attidentity <> '' LIMIT 1)); v numeric;
BEGIN EXECUTE format('SELECT last_value FROM %s', s) INTO v; RETURN v; END $$;

-- Dates.
CREATE OR REPLACE FUNCTION getdate() RETURNS timestamp(3) LANGUAGE sql VOLATILE AS 'SELECT clock_timestamp()::timestamp(3)';
CREATE OR REPLACE FUNCTION getutcdate() RETURNS timestamp(3) LANGUAGE sql VOLATILE AS $$SELECT (clock_timestamp() AT TIME ZONE 'UTC')::timestamp(3)$$;
CREATE OR REPLACE FUNCTION sysdatetime() RETURNS timestamp LANGUAGE sql VOLATILE AS 'SELECT clock_timestamp()::timestamp';
CREATE OR REPLACE FUNCTION year(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT extract(year FROM $1)::integer';
CREATE OR REPLACE FUNCTION month(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT extract(month FROM $1)::integer';
CREATE OR REPLACE FUNCTION day(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT extract(day FROM $1)::integer';
-- The date part as the rewriter hands it on ('dd', 'month', ...) in PostgreSQL's name.
CREATE OR REPLACE FUNCTION datepart_name(p text) RETURNS text LANGUAGE sql IMMUTABLE AS $$
SELECT CASE lower(p) WHEN 'yy' THEN 'year' WHEN 'yyyy' THEN 'year' WHEN 'year' THEN 'year' WHEN 'qq' THEN 'quarter' WHEN 'q' THEN 'quarter'
  WHEN 'quarter' THEN 'quarter' WHEN 'mm' THEN 'month' WHEN 'm' THEN 'month' WHEN 'month' THEN 'month' WHEN 'dy' THEN 'doy' WHEN 'y' THEN 'doy'
  WHEN 'dayofyear' THEN 'doy' WHEN 'dd' THEN 'day' WHEN 'd' THEN 'day' WHEN 'day' THEN 'day' WHEN 'wk' THEN 'week' WHEN 'ww' THEN 'week'
  WHEN 'week' THEN 'week' WHEN 'dw' THEN 'dow' WHEN 'weekday' THEN 'dow' WHEN 'hh' THEN 'hour' WHEN 'hour' THEN 'hour' WHEN 'mi' THEN 'minute'
  WHEN 'n' THEN 'minute' WHEN 'minute' THEN 'minute' WHEN 'ss' THEN 'second' WHEN 's' THEN 'second' WHEN 'second' THEN 'second'
  WHEN 'ms' THEN 'millisecond' WHEN 'millisecond' THEN 'millisecond' END $$;
CREATE OR REPLACE FUNCTION datepart(p text, d timestamp) RETURNS integer LANGUAGE sql STABLE AS $$
SELECT CASE datepart_name(p) WHEN 'dow' THEN extract(dow FROM d)::integer + 1 WHEN 'second' THEN floor(extract(second FROM d))::integer
  WHEN 'millisecond' THEN (extract(milliseconds FROM d)::integer % 1000) ELSE date_part(datepart_name(p), d)::integer END $$;
CREATE OR REPLACE FUNCTION dateadd(p text, n numeric, d timestamp) RETURNS timestamp LANGUAGE sql STABLE AS $$
SELECT CASE datepart_name(p) WHEN 'quarter' THEN d + make_interval(months => 3 * trunc(n)::integer) WHEN 'week' THEN d + make_interval(weeks => trunc(n)::integer)
  WHEN 'doy' THEN d + make_interval(days => trunc(n)::integer) WHEN 'dow' THEN d + make_interval(days => trunc(n)::integer)
  WHEN 'millisecond' THEN d + trunc(n) * interval '1 millisecond' ELSE d + trunc(n) * ('1 ' || datepart_name(p))::interval END $$;
-- DATEDIFF counts the boundaries crossed between the two dates.
CREATE OR REPLACE FUNCTION datediff(p text, a timestamp, b timestamp) RETURNS integer LANGUAGE sql STABLE AS $$
SELECT CASE datepart_name(p)
  WHEN 'year' THEN extract(year FROM b)::integer - extract(year FROM a)::integer
  WHEN 'quarter' THEN (extract(year FROM b)::integer * 4 + extract(quarter FROM b)::integer) - (extract(year FROM a)::integer * 4 + extract(quarter FROM a)::integer)
  WHEN 'month' THEN (extract(year FROM b)::integer * 12 + extract(month FROM b)::integer) - (extract(year FROM a)::integer * 12 + extract(month FROM a)::integer)
  WHEN 'week' THEN ((b::date - extract(dow FROM b)::integer) - (a::date - extract(dow FROM a)::integer)) / 7
  WHEN 'hour' THEN floor(extract(epoch FROM date_trunc('hour', b) - date_trunc('hour', a)) / 3600)::integer
  WHEN 'minute' THEN floor(extract(epoch FROM date_trunc('minute', b) - date_trunc('minute', a)) / 60)::integer
  WHEN 'second' THEN floor(extract(epoch FROM date_trunc('second', b) - date_trunc('second', a)))::integer
  WHEN 'millisecond' THEN floor(extract(epoch FROM b - a) * 1000)::integer
  ELSE b::date - a::date END $$;
-- DATENAME follows SET LANGUAGE (the stand-in keeps it in compat.language).
CREATE OR REPLACE FUNCTION datename(p text, d timestamp) RETURNS text LANGUAGE sql STABLE AS $$
SELECT CASE WHEN datepart_name(p) = 'month' AND lower(current_setting('compat.language', true)) IN ('portuguese', 'português', 'brazilian')
    THEN (ARRAY['janeiro','fevereiro','março','abril','maio','junho','julho','agosto','setembro','outubro','novembro','dezembro'])[extract(month FROM d)::integer]
  WHEN datepart_name(p) = 'dow' AND lower(current_setting('compat.language', true)) IN ('portuguese', 'português', 'brazilian')
    THEN (ARRAY['domingo','segunda-feira','terça-feira','quarta-feira','quinta-feira','sexta-feira','sábado'])[extract(dow FROM d)::integer + 1]
  WHEN datepart_name(p) = 'month' THEN trim(to_char(d, 'Month'))
  WHEN datepart_name(p) = 'dow' THEN trim(to_char(d, 'Day'))
  ELSE datepart(p, d)::text END $$;

-- CONVERT(varchar, date, style) and CONVERT(datetime, text, style).
CREATE OR REPLACE FUNCTION convert_text(v anyelement, style integer) RETURNS text LANGUAGE sql STABLE AS $$
SELECT CASE WHEN pg_typeof(v) IN ('timestamp'::regtype, 'date'::regtype, 'timestamptz'::regtype) THEN
  to_char(v::text::timestamp, CASE style WHEN 1 THEN 'MM/DD/YY' WHEN 101 THEN 'MM/DD/YYYY' WHEN 2 THEN 'YY.MM.DD' WHEN 102 THEN 'YYYY.MM.DD'
    WHEN 3 THEN 'DD/MM/YY' WHEN 103 THEN 'DD/MM/YYYY' WHEN 4 THEN 'DD.MM.YY' WHEN 104 THEN 'DD.MM.YYYY' WHEN 5 THEN 'DD-MM-YY'
    WHEN 105 THEN 'DD-MM-YYYY' WHEN 10 THEN 'MM-DD-YY' WHEN 110 THEN 'MM-DD-YYYY' WHEN 11 THEN 'YY/MM/DD' WHEN 111 THEN 'YYYY/MM/DD'
    WHEN 12 THEN 'YYMMDD' WHEN 112 THEN 'YYYYMMDD' WHEN 8 THEN 'HH24:MI:SS' WHEN 108 THEN 'HH24:MI:SS' WHEN 20 THEN 'YYYY-MM-DD HH24:MI:SS'
    WHEN 120 THEN 'YYYY-MM-DD HH24:MI:SS' WHEN 21 THEN 'YYYY-MM-DD HH24:MI:SS.MS' WHEN 121 THEN 'YYYY-MM-DD HH24:MI:SS.MS'
    WHEN 23 THEN 'YYYY-MM-DD' WHEN 126 THEN 'YYYY-MM-DD"T"HH24:MI:SS.MS' ELSE 'Mon DD YYYY HH12:MIAM' END)
  ELSE v::text END $$;
CREATE OR REPLACE FUNCTION convert_date(v text, style integer) RETURNS timestamp LANGUAGE sql STABLE AS $$
SELECT CASE WHEN v ~ '^\s*\d{4}-' OR style IN (20, 21, 23, 120, 121, 126) THEN v::timestamp
  WHEN style % 100 IN (1, 10) THEN to_timestamp(v, CASE WHEN style > 100 THEN 'MM/DD/YYYY HH24:MI:SS' ELSE 'MM/DD/YY HH24:MI:SS' END)::timestamp
  WHEN style % 100 = 12 OR style = 112 THEN to_timestamp(v, CASE WHEN style > 100 THEN 'YYYYMMDD' ELSE 'YYMMDD' END)::timestamp
  WHEN style % 100 IN (3, 4, 5) THEN to_timestamp(v, CASE WHEN style > 100 THEN 'DD/MM/YYYY HH24:MI:SS' ELSE 'DD/MM/YY HH24:MI:SS' END)::timestamp
  ELSE v::timestamp END $$;
CREATE OR REPLACE FUNCTION convert_date(v timestamp, style integer) RETURNS timestamp LANGUAGE sql IMMUTABLE AS 'SELECT v';
CREATE OR REPLACE FUNCTION convert_date(v date, style integer) RETURNS timestamp LANGUAGE sql IMMUTABLE AS 'SELECT v::timestamp';

-- Strings.
CREATE OR REPLACE FUNCTION len(text) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT length(rtrim($1))';
CREATE OR REPLACE FUNCTION len(numeric) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT length($1::text)';
CREATE OR REPLACE FUNCTION datalength(text) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT octet_length($1)';
CREATE OR REPLACE FUNCTION replicate(text, integer) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $2 >= 0 THEN repeat($1, $2) END';
CREATE OR REPLACE FUNCTION space(integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$SELECT CASE WHEN $1 >= 0 THEN repeat(' ', $1) END$$;
CREATE OR REPLACE FUNCTION charindex(text, text) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT strpos(lower($2), lower($1))';
CREATE OR REPLACE FUNCTION charindex(text, text, integer) RETURNS integer LANGUAGE sql IMMUTABLE AS
  'SELECT CASE WHEN strpos(lower(substr($2, greatest($3, 1))), lower($1)) = 0 THEN 0 ELSE strpos(lower(substr($2, greatest($3, 1))), lower($1)) + greatest($3, 1) - 1 END';
CREATE OR REPLACE FUNCTION str(float8, integer DEFAULT 10, integer DEFAULT 0) RETURNS text LANGUAGE sql IMMUTABLE AS
  $$SELECT CASE WHEN length(round($1::numeric, $3)::text) > $2 THEN repeat('*', $2) ELSE lpad(round($1::numeric, $3)::text, $2) END$$;
CREATE OR REPLACE FUNCTION ltrim(numeric) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT $1::text';
CREATE OR REPLACE FUNCTION rtrim(numeric) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT $1::text';
CREATE OR REPLACE FUNCTION "left"(numeric, integer) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT left($1::text, $2)';
CREATE OR REPLACE FUNCTION "right"(numeric, integer) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT right($1::text, $2)';
CREATE OR REPLACE FUNCTION isnumeric(text) RETURNS integer LANGUAGE sql IMMUTABLE AS $$SELECT CASE WHEN $1 ~ '^\s*[-+]?(\d+\.?\d*|\.\d+)\s*$' THEN 1 ELSE 0 END$$;
CREATE OR REPLACE FUNCTION db_name() RETURNS text LANGUAGE sql STABLE AS 'SELECT current_database()::text';
CREATE OR REPLACE FUNCTION newid() RETURNS uuid LANGUAGE sql VOLATILE AS 'SELECT gen_random_uuid()';

-- Numbers. SUM and AVG of int give int, as in SQL Server (compat comes before pg_catalog).
CREATE OR REPLACE FUNCTION avg_int(bigint[]) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $1[1] = 0 THEN NULL ELSE ($1[2] / $1[1])::integer END';
CREATE OR REPLACE FUNCTION avg_bigint(bigint[]) RETURNS bigint LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $1[1] = 0 THEN NULL ELSE $1[2] / $1[1] END';
CREATE OR REPLACE AGGREGATE sum(integer) (SFUNC = int4pl, STYPE = integer);
CREATE OR REPLACE AGGREGATE sum(bigint) (SFUNC = int8pl, STYPE = bigint);
CREATE OR REPLACE AGGREGATE avg(integer) (SFUNC = int4_avg_accum, STYPE = bigint[], FINALFUNC = avg_int, INITCOND = '{0,0}');
CREATE OR REPLACE FUNCTION round(float8, integer) RETURNS float8 LANGUAGE sql IMMUTABLE AS 'SELECT round($1::numeric, $2)::float8';
CREATE OR REPLACE FUNCTION round(numeric, integer, integer) RETURNS numeric LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $3 = 0 THEN round($1, $2) ELSE trunc($1, $2) END';
CREATE OR REPLACE FUNCTION num_like(numeric, text) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1::text OPERATOR(pg_catalog.~~) $2';
CREATE OR REPLACE FUNCTION num_notlike(numeric, text) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1::text OPERATOR(pg_catalog.!~~) $2';
SELECT create_once('CREATE OPERATOR compat.~~ (LEFTARG = numeric, RIGHTARG = text, FUNCTION = compat.num_like, NEGATOR = !~~)');
SELECT create_once('CREATE OPERATOR compat.!~~ (LEFTARG = numeric, RIGHTARG = text, FUNCTION = compat.num_notlike, NEGATOR = ~~)');
