-- Stand-in for SQL Server: helpers created in every PostgreSQL database that backs a T-SQL database.
-- The stand-in runs this once per database each time it starts; translated T-SQL calls the tds_* functions.
-- {{BACKUP}} is replaced by the stand-in's backup folder.
CREATE EXTENSION IF NOT EXISTS citext;
CREATE SCHEMA IF NOT EXISTS dbo;
CREATE SCHEMA IF NOT EXISTS sys;
CREATE TABLE IF NOT EXISTS public.tds_names (lname text PRIMARY KEY, name text NOT NULL);
-- T-SQL assigns int to bit (SET flag = 1, DEFAULT 0): let integer → boolean be an assignment cast.
UPDATE pg_catalog.pg_cast SET castcontext = 'a'
 WHERE castsource = 'integer'::regtype AND casttarget = 'boolean'::regtype AND castcontext = 'e';

CREATE OR REPLACE FUNCTION public.tds_error(msg text) RETURNS text LANGUAGE plpgsql AS
$$ BEGIN RAISE EXCEPTION '%', msg; END $$;

-- bit compared with numbers; + on strings (NULL-propagating, result case-insensitive)
CREATE OR REPLACE FUNCTION public.tds_booleq(boolean, integer) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1 = ($2 <> 0)';
CREATE OR REPLACE FUNCTION public.tds_boolne(boolean, integer) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1 <> ($2 <> 0)';
CREATE OR REPLACE FUNCTION public.tds_intbooleq(integer, boolean) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $2 = ($1 <> 0)';
CREATE OR REPLACE FUNCTION public.tds_intboolne(integer, boolean) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $2 <> ($1 <> 0)';
CREATE OR REPLACE FUNCTION public.tds_numlike(numeric, text) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1::text ILIKE $2';
CREATE OR REPLACE FUNCTION public.tds_numnotlike(numeric, text) RETURNS boolean LANGUAGE sql IMMUTABLE AS 'SELECT $1::text NOT ILIKE $2';
CREATE OR REPLACE FUNCTION public.tds_cat(citext, citext) RETURNS citext LANGUAGE sql IMMUTABLE STRICT AS 'SELECT ($1::text || $2::text)::citext';
CREATE OR REPLACE FUNCTION public.tds_cat(text, text) RETURNS citext LANGUAGE sql IMMUTABLE STRICT AS 'SELECT ($1 || $2)::citext';
DO $$ BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = '=' AND oprleft = 'boolean'::regtype AND oprright = 'integer'::regtype) THEN
    CREATE OPERATOR public.= (LEFTARG = boolean, RIGHTARG = integer, FUNCTION = public.tds_booleq);
    CREATE OPERATOR public.<> (LEFTARG = boolean, RIGHTARG = integer, FUNCTION = public.tds_boolne);
    CREATE OPERATOR public.= (LEFTARG = integer, RIGHTARG = boolean, FUNCTION = public.tds_intbooleq);
    CREATE OPERATOR public.<> (LEFTARG = integer, RIGHTARG = boolean, FUNCTION = public.tds_intboolne);
    CREATE OPERATOR public.+ (LEFTARG = citext, RIGHTARG = citext, FUNCTION = public.tds_cat);
    CREATE OPERATOR public.+ (LEFTARG = text, RIGHTARG = text, FUNCTION = public.tds_cat);
  END IF;
  -- LIKE on a number compares its text, as T-SQL's implicit conversion does
  IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = '~~' AND oprleft = 'numeric'::regtype AND oprright = 'text'::regtype) THEN
    CREATE OPERATOR public.~~ (LEFTARG = numeric, RIGHTARG = text, FUNCTION = public.tds_numlike);
    CREATE OPERATOR public.!~~ (LEFTARG = numeric, RIGHTARG = text, FUNCTION = public.tds_numnotlike);
  END IF;
END $$;

-- aggregates typed as in T-SQL: COUNT is int, SUM of int is int, AVG of int is int
CREATE OR REPLACE FUNCTION public.tds_count_star(integer) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT $1 + 1';
CREATE OR REPLACE FUNCTION public.tds_count_acc(integer, anyelement) RETURNS integer LANGUAGE sql IMMUTABLE AS
 'SELECT $1 + CASE WHEN $2 IS NULL THEN 0 ELSE 1 END';
CREATE OR REPLACE AGGREGATE public.tds_count(*) (SFUNC = public.tds_count_star, STYPE = integer, INITCOND = '0');
CREATE OR REPLACE AGGREGATE public.tds_count(anyelement) (SFUNC = public.tds_count_acc, STYPE = integer, INITCOND = '0');
CREATE OR REPLACE FUNCTION public.tds_sum_i2(integer, smallint) RETURNS integer LANGUAGE sql IMMUTABLE AS
 'SELECT CASE WHEN $2 IS NULL THEN $1 ELSE COALESCE($1, 0) + $2 END';
CREATE OR REPLACE AGGREGATE public.tds_sum(integer) (SFUNC = int4pl, STYPE = integer);
CREATE OR REPLACE AGGREGATE public.tds_sum(smallint) (SFUNC = public.tds_sum_i2, STYPE = integer);
CREATE OR REPLACE AGGREGATE public.tds_sum(bigint) (SFUNC = int8pl, STYPE = bigint);
CREATE OR REPLACE AGGREGATE public.tds_sum(numeric) (SFUNC = numeric_add, STYPE = numeric);
CREATE OR REPLACE AGGREGATE public.tds_sum(double precision) (SFUNC = float8pl, STYPE = double precision);
CREATE OR REPLACE AGGREGATE public.tds_sum(real) (SFUNC = float4pl, STYPE = real);
CREATE OR REPLACE FUNCTION public.tds_avg_acc(numeric[], numeric) RETURNS numeric[] LANGUAGE sql IMMUTABLE AS
 'SELECT CASE WHEN $2 IS NULL THEN $1 ELSE ARRAY[$1[1] + 1, $1[2] + $2] END';
CREATE OR REPLACE FUNCTION public.tds_avg_acc(numeric[], integer) RETURNS numeric[] LANGUAGE sql IMMUTABLE AS
 'SELECT CASE WHEN $2 IS NULL THEN $1 ELSE ARRAY[$1[1] + 1, $1[2] + $2] END';
CREATE OR REPLACE FUNCTION public.tds_avg_int(numeric[]) RETURNS integer LANGUAGE sql IMMUTABLE AS
 'SELECT CASE WHEN $1[1] = 0 THEN NULL ELSE trunc($1[2] / $1[1])::integer END';
CREATE OR REPLACE FUNCTION public.tds_avg_num(numeric[]) RETURNS numeric LANGUAGE sql IMMUTABLE AS
 'SELECT CASE WHEN $1[1] = 0 THEN NULL ELSE round($1[2] / $1[1], 6) END';
CREATE OR REPLACE AGGREGATE public.tds_avg(integer) (SFUNC = public.tds_avg_acc, STYPE = numeric[], FINALFUNC = public.tds_avg_int, INITCOND = '{0,0}');
CREATE OR REPLACE AGGREGATE public.tds_avg(numeric) (SFUNC = public.tds_avg_acc, STYPE = numeric[], FINALFUNC = public.tds_avg_num, INITCOND = '{0,0}');
CREATE OR REPLACE AGGREGATE public.tds_avg(double precision) (SFUNC = float8_accum, STYPE = double precision[], FINALFUNC = float8_avg, INITCOND = '{0,0,0}');

-- strings (T-SQL string results are case-insensitive here: citext)
CREATE OR REPLACE FUNCTION public.tds_len(text) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT length(rtrim($1, '' ''))';
CREATE OR REPLACE FUNCTION public.tds_datalength(text) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT length($1) * 2';
CREATE OR REPLACE FUNCTION public.tds_datalength(bytea) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT length($1)';
CREATE OR REPLACE FUNCTION public.tds_left(text, integer) RETURNS citext LANGUAGE sql IMMUTABLE AS
 'SELECT CASE WHEN $2 < 0 THEN public.tds_error(''Invalid length parameter passed to the left function.'') ELSE left($1, $2) END::citext';
CREATE OR REPLACE FUNCTION public.tds_right(text, integer) RETURNS citext LANGUAGE sql IMMUTABLE AS
 'SELECT CASE WHEN $2 < 0 THEN public.tds_error(''Invalid length parameter passed to the right function.'') ELSE right($1, $2) END::citext';
CREATE OR REPLACE FUNCTION public.tds_substring(text, integer, integer) RETURNS citext LANGUAGE sql IMMUTABLE AS 'SELECT substr($1, $2, $3)::citext';
CREATE OR REPLACE FUNCTION public.tds_substring(bytea, integer, integer) RETURNS bytea LANGUAGE sql IMMUTABLE AS 'SELECT substr($1, $2, $3)';
CREATE OR REPLACE FUNCTION public.tds_replace(text, text, text) RETURNS citext LANGUAGE sql IMMUTABLE AS
 $$SELECT CASE WHEN $2 = '' THEN $1 ELSE regexp_replace($1, regexp_replace($2, '([.^$*+?()\[\]{}|\\-])', '\\\1', 'g'),
   replace($3, '\', '\\'), 'gi') END::citext$$;
CREATE OR REPLACE FUNCTION public.tds_charindex(text, text, integer DEFAULT 1) RETURNS integer LANGUAGE sql IMMUTABLE AS
 'SELECT CASE WHEN strpos(lower(substr($2, greatest($3, 1))), lower($1)) = 0 THEN 0
   ELSE strpos(lower(substr($2, greatest($3, 1))), lower($1)) + greatest($3, 1) - 1 END';
CREATE OR REPLACE FUNCTION public.tds_ltrim(text) RETURNS citext LANGUAGE sql IMMUTABLE AS 'SELECT ltrim($1, '' '')::citext';
CREATE OR REPLACE FUNCTION public.tds_rtrim(text) RETURNS citext LANGUAGE sql IMMUTABLE AS 'SELECT rtrim($1, '' '')::citext';
CREATE OR REPLACE FUNCTION public.tds_upper(text) RETURNS citext LANGUAGE sql IMMUTABLE AS 'SELECT upper($1)::citext';
CREATE OR REPLACE FUNCTION public.tds_lower(text) RETURNS citext LANGUAGE sql IMMUTABLE AS 'SELECT lower($1)::citext';
CREATE OR REPLACE FUNCTION public.tds_reverse(text) RETURNS citext LANGUAGE sql IMMUTABLE AS 'SELECT reverse($1)::citext';
CREATE OR REPLACE FUNCTION public.tds_replicate(text, integer) RETURNS citext LANGUAGE sql IMMUTABLE AS 'SELECT repeat($1, $2)::citext';
CREATE OR REPLACE FUNCTION public.tds_space(integer) RETURNS citext LANGUAGE sql IMMUTABLE AS 'SELECT repeat('' '', $1)::citext';
CREATE OR REPLACE FUNCTION public.tds_stuff(text, integer, integer, text) RETURNS citext LANGUAGE sql IMMUTABLE AS
 'SELECT overlay($1 placing $4 from $2 for $3)::citext';
CREATE OR REPLACE FUNCTION public.tds_nchar(integer) RETURNS citext LANGUAGE sql IMMUTABLE AS 'SELECT chr($1)::citext';
CREATE OR REPLACE FUNCTION public.tds_char(integer) RETURNS citext LANGUAGE sql IMMUTABLE AS 'SELECT chr($1)::citext';
CREATE OR REPLACE FUNCTION public.tds_str(double precision, integer DEFAULT 10, integer DEFAULT 0) RETURNS citext LANGUAGE sql IMMUTABLE AS
 'SELECT lpad(round($1::numeric, $3)::text, $2)::citext';
CREATE OR REPLACE FUNCTION public.tds_isnumeric(text) RETURNS integer LANGUAGE sql IMMUTABLE AS
 $$SELECT CASE WHEN $1 ~ '^\s*[-+]?\$?[-+]?([0-9][0-9,]*\.?[0-9]*|\.[0-9]+)([eEdD][-+]?[0-9]+)?\s*$' THEN 1 ELSE 0 END$$;
CREATE OR REPLACE FUNCTION public.tds_isnumeric(numeric) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT 1';
CREATE OR REPLACE FUNCTION public.tds_isdate(text) RETURNS integer LANGUAGE plpgsql IMMUTABLE AS
 $$ BEGIN PERFORM $1::timestamp; RETURN 1; EXCEPTION WHEN others THEN RETURN 0; END $$;
CREATE OR REPLACE FUNCTION public.tds_round(numeric, integer, integer DEFAULT 0) RETURNS numeric LANGUAGE sql IMMUTABLE AS
 'SELECT CASE WHEN $3 = 0 THEN round($1, $2) ELSE trunc($1, $2) END';
CREATE OR REPLACE FUNCTION public.tds_round(double precision, integer, integer DEFAULT 0) RETURNS double precision LANGUAGE sql IMMUTABLE AS
 'SELECT (CASE WHEN $3 = 0 THEN round($1::numeric, $2) ELSE trunc($1::numeric, $2) END)::double precision';

-- dates: GETDATE() has datetime's 1/300 s steps; DATEADD/DATEDIFF/DATEPART count as T-SQL does (DATEFIRST 7)
CREATE OR REPLACE FUNCTION public.tds_getdate() RETURNS timestamp(3) LANGUAGE sql VOLATILE AS
 $$SELECT (date_trunc('second', t) + round(extract(microseconds FROM t)::numeric % 1000000 * 0.0003) * interval '1 second' / 300)::timestamp(3)
   FROM (SELECT clock_timestamp()::timestamp AS t) x$$;
CREATE OR REPLACE FUNCTION public.tds_getutcdate() RETURNS timestamp(3) LANGUAGE sql VOLATILE AS
 $$SELECT (clock_timestamp() AT TIME ZONE 'UTC')::timestamp(3)$$;
CREATE OR REPLACE FUNCTION public.tds_sysutcdatetime() RETURNS timestamp LANGUAGE sql VOLATILE AS
 $$SELECT clock_timestamp() AT TIME ZONE 'UTC'$$;
CREATE OR REPLACE FUNCTION public.tds_dateadd(p text, n numeric, d timestamp) RETURNS timestamp LANGUAGE sql IMMUTABLE AS
 $$SELECT d + trunc(n) * CASE p WHEN 'year' THEN interval '1 year' WHEN 'quarter' THEN interval '3 months'
   WHEN 'month' THEN interval '1 month' WHEN 'week' THEN interval '7 days' WHEN 'hour' THEN interval '1 hour'
   WHEN 'minute' THEN interval '1 minute' WHEN 'second' THEN interval '1 second' WHEN 'millisecond' THEN interval '1 millisecond'
   WHEN 'microsecond' THEN interval '1 microsecond' WHEN 'nanosecond' THEN interval '0' ELSE interval '1 day' END$$;
CREATE OR REPLACE FUNCTION public.tds_dateadd(p text, n numeric, d date) RETURNS date LANGUAGE sql IMMUTABLE AS
 'SELECT public.tds_dateadd(p, n, d::timestamp)::date';
CREATE OR REPLACE FUNCTION public.tds_dateadd(p text, n numeric, d time) RETURNS time LANGUAGE sql IMMUTABLE AS
 $$SELECT public.tds_dateadd(p, n, '1900-01-01'::date + d)::time$$;
CREATE OR REPLACE FUNCTION public.tds_dateadd(p text, n numeric, d text) RETURNS timestamp LANGUAGE sql IMMUTABLE AS
 'SELECT public.tds_dateadd(p, n, d::timestamp)';
CREATE OR REPLACE FUNCTION public.tds_datediff(p text, a timestamp, b timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS
 $$SELECT (CASE p
   WHEN 'year' THEN extract(year FROM b) - extract(year FROM a)
   WHEN 'quarter' THEN extract(year FROM b) * 4 + extract(quarter FROM b) - extract(year FROM a) * 4 - extract(quarter FROM a)
   WHEN 'month' THEN extract(year FROM b) * 12 + extract(month FROM b) - extract(year FROM a) * 12 - extract(month FROM a)
   WHEN 'week' THEN ((b::date - extract(dow FROM b)::integer) - (a::date - extract(dow FROM a)::integer)) / 7
   WHEN 'hour' THEN extract(epoch FROM date_trunc('hour', b) - date_trunc('hour', a)) / 3600
   WHEN 'minute' THEN extract(epoch FROM date_trunc('minute', b) - date_trunc('minute', a)) / 60
   WHEN 'second' THEN extract(epoch FROM date_trunc('second', b) - date_trunc('second', a))
   WHEN 'millisecond' THEN extract(epoch FROM date_trunc('milliseconds', b) - date_trunc('milliseconds', a)) * 1000
   WHEN 'microsecond' THEN extract(epoch FROM b - a) * 1000000
   ELSE b::date - a::date END)::integer$$;
CREATE OR REPLACE FUNCTION public.tds_datediff(p text, a time, b time) RETURNS integer LANGUAGE sql IMMUTABLE AS
 $$SELECT public.tds_datediff(p, '1900-01-01'::date + a, '1900-01-01'::date + b)$$;
CREATE OR REPLACE FUNCTION public.tds_datediff(p text, a text, b text) RETURNS integer LANGUAGE sql IMMUTABLE AS
 'SELECT public.tds_datediff(p, a::timestamp, b::timestamp)';
CREATE OR REPLACE FUNCTION public.tds_datepart(p text, d timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS
 $$SELECT (CASE p
   WHEN 'year' THEN extract(year FROM d) WHEN 'quarter' THEN extract(quarter FROM d) WHEN 'month' THEN extract(month FROM d)
   WHEN 'dayofyear' THEN extract(doy FROM d) WHEN 'day' THEN extract(day FROM d)
   WHEN 'week' THEN (extract(doy FROM d)::integer + extract(dow FROM date_trunc('year', d))::integer - 1) / 7 + 1
   WHEN 'weekday' THEN extract(dow FROM d) + 1 WHEN 'hour' THEN extract(hour FROM d) WHEN 'minute' THEN extract(minute FROM d)
   WHEN 'second' THEN floor(extract(second FROM d)) WHEN 'millisecond' THEN floor(extract(milliseconds FROM d)) % 1000
   WHEN 'microsecond' THEN extract(microseconds FROM d) % 1000000
   ELSE public.tds_error('DATEPART ' || p || ' is not supported')::integer END)::integer$$;
CREATE OR REPLACE FUNCTION public.tds_datepart(p text, d time) RETURNS integer LANGUAGE sql IMMUTABLE AS
 $$SELECT public.tds_datepart(p, '1900-01-01'::date + d)$$;
CREATE OR REPLACE FUNCTION public.tds_datepart(p text, d text) RETURNS integer LANGUAGE sql IMMUTABLE AS
 'SELECT public.tds_datepart(p, d::timestamp)';
CREATE OR REPLACE FUNCTION public.tds_datename(p text, d timestamp) RETURNS citext LANGUAGE sql IMMUTABLE AS
 $$SELECT CASE p WHEN 'month' THEN to_char(d, 'FMMonth') WHEN 'weekday' THEN to_char(d, 'FMDay')
   ELSE public.tds_datepart(p, d)::text END::citext$$;
CREATE OR REPLACE FUNCTION public.tds_year(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT extract(year FROM $1)::integer';
CREATE OR REPLACE FUNCTION public.tds_month(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT extract(month FROM $1)::integer';
CREATE OR REPLACE FUNCTION public.tds_day(timestamp) RETURNS integer LANGUAGE sql IMMUTABLE AS 'SELECT extract(day FROM $1)::integer';
CREATE OR REPLACE FUNCTION public.tds_datestr(d timestamp, style integer) RETURNS citext LANGUAGE sql IMMUTABLE AS
 $$SELECT to_char(d, CASE style % 100 WHEN 1 THEN 'MM/DD/YY' WHEN 3 THEN 'DD/MM/YY' WHEN 4 THEN 'DD.MM.YY' WHEN 8 THEN 'HH24:MI:SS'
   WHEN 12 THEN 'YYMMDD' WHEN 20 THEN 'YYYY-MM-DD HH24:MI:SS' WHEN 21 THEN 'YYYY-MM-DD HH24:MI:SS.MS' WHEN 23 THEN 'YYYY-MM-DD'
   WHEN 26 THEN 'YYYY-MM-DD HH24:MI:SS.MS' ELSE 'YYYY-MM-DD HH24:MI:SS' END
   || '')::citext$$;
CREATE OR REPLACE FUNCTION public.tds_datestr(d text, style integer) RETURNS citext LANGUAGE sql IMMUTABLE AS 'SELECT $1::citext';
CREATE OR REPLACE FUNCTION public.tds_datestr(d numeric, style integer) RETURNS citext LANGUAGE sql IMMUTABLE AS 'SELECT $1::text::citext';

-- identity, names, server
CREATE OR REPLACE FUNCTION public.tds_scope_identity() RETURNS numeric LANGUAGE plpgsql VOLATILE AS
 $$ BEGIN RETURN lastval(); EXCEPTION WHEN others THEN RETURN NULL; END $$;
CREATE OR REPLACE FUNCTION public.tds_suser_sname() RETURNS citext LANGUAGE sql STABLE AS
 $$SELECT COALESCE(current_setting('tds.login', true), 'sa')::citext$$;
CREATE OR REPLACE FUNCTION public.tds_db_name(integer DEFAULT NULL) RETURNS citext LANGUAGE sql STABLE AS
 $$SELECT COALESCE(current_setting('tds.database', true), current_database())::citext$$;
CREATE OR REPLACE FUNCTION public.tds_object_id(objname text, objtype text DEFAULT NULL) RETURNS integer LANGUAGE plpgsql STABLE AS $$
DECLARE parts text[]; s text := 'dbo'; o text; r integer;
BEGIN
  parts := string_to_array(lower(replace(replace(objname, '[', ''), ']', '')), '.');
  o := parts[array_length(parts, 1)];
  IF array_length(parts, 1) >= 2 AND parts[array_length(parts, 1) - 1] <> '' THEN s := parts[array_length(parts, 1) - 1]; END IF;
  SELECT c.oid::integer INTO r FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace
   WHERE n.nspname = s AND c.relname = o AND c.relkind IN ('r', 'v', 'm', 'p');
  IF r IS NULL THEN
    SELECT min(p.oid)::integer INTO r FROM pg_proc p JOIN pg_namespace n ON n.oid = p.pronamespace WHERE n.nspname = s AND p.proname = o;
  END IF;
  IF r IS NULL THEN
    SELECT min(c.oid)::integer INTO r FROM pg_constraint c JOIN pg_namespace n ON n.oid = c.connamespace WHERE n.nspname = s AND c.conname = o;
  END IF;
  RETURN r;
END $$;
CREATE OR REPLACE FUNCTION public.tds_serverproperty(p text) RETURNS citext LANGUAGE sql IMMUTABLE AS
 $$SELECT (CASE lower(p) WHEN 'instancedefaultbackuppath' THEN '{{BACKUP}}' WHEN 'instancedefaultdatapath' THEN '{{BACKUP}}'
   WHEN 'productversion' THEN '10.50.2500.0' WHEN 'productlevel' THEN 'SP1' WHEN 'edition' THEN 'Express Edition'
   WHEN 'engineedition' THEN '4' WHEN 'servername' THEN 'localhost' WHEN 'machinename' THEN 'localhost'
   WHEN 'collation' THEN 'Finnish_Swedish_CI_AS' WHEN 'isintegratedsecurityonly' THEN '0' END)::citext$$;
-- identity values inserted explicitly (SET IDENTITY_INSERT ... OFF): later rows continue above them
CREATE OR REPLACE FUNCTION public.tds_identity_sync(t regclass) RETURNS void LANGUAGE plpgsql AS $$
DECLARE col text; seq regclass; m bigint;
BEGIN
  SELECT a.attname INTO col FROM pg_attribute a WHERE a.attrelid = t AND a.attidentity <> '' AND NOT a.attisdropped;
  IF col IS NULL THEN RETURN; END IF;
  seq := pg_get_serial_sequence(t::text, col)::regclass;
  EXECUTE format('SELECT max(%I) FROM %s', col, t) INTO m;
  IF m >= (SELECT seqmin FROM pg_sequence WHERE seqrelid = seq)
     AND m > COALESCE(pg_sequence_last_value(seq), m - 1) THEN
    PERFORM setval(seq, m);
  END IF;
END $$;
CREATE OR REPLACE VIEW sys.databases AS
  SELECT datname::citext AS name, oid::integer AS database_id, 'Finnish_Swedish_CI_AS'::citext AS collation_name, 0 AS state
  FROM pg_database WHERE NOT datistemplate AND datname <> 'postgres';
