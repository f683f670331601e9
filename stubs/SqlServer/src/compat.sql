-- Part of the SQL Server stand-in: what every database gets so that translated T-SQL runs on PostgreSQL.
CREATE COLLATION IF NOT EXISTS ci (provider = icu, locale = 'und-u-ks-level2', deterministic = false);
-- T-SQL '+' on strings.
CREATE OPERATOR + (leftarg = text, rightarg = text, function = textcat);
-- bit columns compared with 1/0; integers written into bit columns.
CREATE FUNCTION tsql_booleq(boolean, integer) RETURNS boolean IMMUTABLE LANGUAGE sql AS $$ SELECT $1 = ($2 <> 0) $$;
CREATE FUNCTION tsql_boolne(boolean, integer) RETURNS boolean IMMUTABLE LANGUAGE sql AS $$ SELECT $1 <> ($2 <> 0) $$;
CREATE OPERATOR = (leftarg = boolean, rightarg = integer, function = tsql_booleq);
CREATE OPERATOR <> (leftarg = boolean, rightarg = integer, function = tsql_boolne);
UPDATE pg_cast SET castcontext = 'a' WHERE castsource = 'int4'::regtype AND casttarget = 'bool'::regtype;
UPDATE pg_cast SET castcontext = 'a' WHERE castsource = 'bool'::regtype AND casttarget = 'int4'::regtype;
-- character columns compared with numbers (T-SQL converts the string).
CREATE FUNCTION tsql_tnum(text) RETURNS numeric IMMUTABLE LANGUAGE sql AS $$ SELECT CASE WHEN btrim($1) = '' THEN 0 ELSE btrim($1)::numeric END $$;
CREATE FUNCTION tsql_teq(text, numeric) RETURNS boolean IMMUTABLE LANGUAGE sql AS $$ SELECT tsql_tnum($1) = $2 $$;
CREATE FUNCTION tsql_tne(text, numeric) RETURNS boolean IMMUTABLE LANGUAGE sql AS $$ SELECT tsql_tnum($1) <> $2 $$;
CREATE FUNCTION tsql_tlt(text, numeric) RETURNS boolean IMMUTABLE LANGUAGE sql AS $$ SELECT tsql_tnum($1) < $2 $$;
CREATE FUNCTION tsql_tgt(text, numeric) RETURNS boolean IMMUTABLE LANGUAGE sql AS $$ SELECT tsql_tnum($1) > $2 $$;
CREATE FUNCTION tsql_tle(text, numeric) RETURNS boolean IMMUTABLE LANGUAGE sql AS $$ SELECT tsql_tnum($1) <= $2 $$;
CREATE FUNCTION tsql_tge(text, numeric) RETURNS boolean IMMUTABLE LANGUAGE sql AS $$ SELECT tsql_tnum($1) >= $2 $$;
CREATE OPERATOR = (leftarg = text, rightarg = numeric, function = tsql_teq);
CREATE OPERATOR <> (leftarg = text, rightarg = numeric, function = tsql_tne);
CREATE OPERATOR < (leftarg = text, rightarg = numeric, function = tsql_tlt);
CREATE OPERATOR > (leftarg = text, rightarg = numeric, function = tsql_tgt);
CREATE OPERATOR <= (leftarg = text, rightarg = numeric, function = tsql_tle);
CREATE OPERATOR >= (leftarg = text, rightarg = numeric, function = tsql_tge);
-- a datetime compared with a number of days since 1900-01-01 (e.g. "=01/01/1900").
CREATE FUNCTION tsql_dteq(timestamp, integer) RETURNS boolean IMMUTABLE LANGUAGE sql AS $$ SELECT $1 = timestamp '1900-01-01' + $2 * interval '1 day' $$;
CREATE OPERATOR = (leftarg = timestamp, rightarg = integer, function = tsql_dteq);
-- CAST(x AS int) truncates as T-SQL does.
CREATE FUNCTION tsql_int(numeric) RETURNS bigint IMMUTABLE LANGUAGE sql AS $$ SELECT trunc($1)::bigint $$;
CREATE FUNCTION tsql_int(double precision) RETURNS bigint IMMUTABLE LANGUAGE sql AS $$ SELECT trunc($1)::bigint $$;
CREATE FUNCTION tsql_int(text) RETURNS bigint IMMUTABLE LANGUAGE sql AS $$ SELECT CASE WHEN btrim($1) = '' THEN 0 ELSE trunc(btrim($1)::numeric)::bigint END $$;
CREATE FUNCTION tsql_int(bigint) RETURNS bigint IMMUTABLE LANGUAGE sql AS $$ SELECT $1 $$;
CREATE FUNCTION tsql_int(boolean) RETURNS bigint IMMUTABLE LANGUAGE sql AS $$ SELECT CASE WHEN $1 THEN 1 ELSE 0 END::bigint $$;
-- functions the T-SQL uses.
CREATE FUNCTION len(text) RETURNS integer IMMUTABLE LANGUAGE sql AS $$ SELECT length(rtrim($1)) $$;
CREATE FUNCTION charindex(text, text) RETURNS integer IMMUTABLE LANGUAGE sql AS $$ SELECT strpos($2, $1) $$;
CREATE FUNCTION charindex(text, text, integer) RETURNS integer IMMUTABLE LANGUAGE sql AS $$ SELECT CASE WHEN strpos(substr($2, greatest($3, 1)), $1) = 0 THEN 0 ELSE strpos(substr($2, greatest($3, 1)), $1) + greatest($3, 1) - 1 END $$;
CREATE FUNCTION year(timestamp) RETURNS integer IMMUTABLE LANGUAGE sql AS $$ SELECT extract(year FROM $1)::integer $$;
CREATE FUNCTION month(timestamp) RETURNS integer IMMUTABLE LANGUAGE sql AS $$ SELECT extract(month FROM $1)::integer $$;
CREATE FUNCTION day(timestamp) RETURNS integer IMMUTABLE LANGUAGE sql AS $$ SELECT extract(day FROM $1)::integer $$;
CREATE FUNCTION getdate() RETURNS timestamp VOLATILE LANGUAGE sql AS $$ SELECT localtimestamp(3) $$;
CREATE FUNCTION dateadd(text, numeric, timestamp) RETURNS timestamp IMMUTABLE LANGUAGE sql AS $$
  SELECT CASE lower($1)
    WHEN 'year' THEN $3 + make_interval(years => $2::int) WHEN 'yy' THEN $3 + make_interval(years => $2::int) WHEN 'yyyy' THEN $3 + make_interval(years => $2::int)
    WHEN 'month' THEN $3 + make_interval(months => $2::int) WHEN 'mm' THEN $3 + make_interval(months => $2::int) WHEN 'm' THEN $3 + make_interval(months => $2::int)
    WHEN 'quarter' THEN $3 + make_interval(months => 3 * $2::int) WHEN 'qq' THEN $3 + make_interval(months => 3 * $2::int)
    WHEN 'week' THEN $3 + make_interval(weeks => $2::int) WHEN 'wk' THEN $3 + make_interval(weeks => $2::int)
    WHEN 'hour' THEN $3 + make_interval(hours => $2::int) WHEN 'hh' THEN $3 + make_interval(hours => $2::int)
    WHEN 'minute' THEN $3 + make_interval(mins => $2::int) WHEN 'mi' THEN $3 + make_interval(mins => $2::int)
    WHEN 'second' THEN $3 + make_interval(secs => $2::int) WHEN 'ss' THEN $3 + make_interval(secs => $2::int)
    ELSE $3 + make_interval(days => $2::int) END $$;
CREATE FUNCTION datediff(text, timestamp, timestamp) RETURNS integer IMMUTABLE LANGUAGE sql AS $$
  SELECT CASE lower($1)
    WHEN 'year' THEN extract(year FROM $3)::int - extract(year FROM $2)::int WHEN 'yy' THEN extract(year FROM $3)::int - extract(year FROM $2)::int WHEN 'yyyy' THEN extract(year FROM $3)::int - extract(year FROM $2)::int
    WHEN 'month' THEN (extract(year FROM $3)::int * 12 + extract(month FROM $3)::int) - (extract(year FROM $2)::int * 12 + extract(month FROM $2)::int)
    WHEN 'mm' THEN (extract(year FROM $3)::int * 12 + extract(month FROM $3)::int) - (extract(year FROM $2)::int * 12 + extract(month FROM $2)::int)
    WHEN 'm' THEN (extract(year FROM $3)::int * 12 + extract(month FROM $3)::int) - (extract(year FROM $2)::int * 12 + extract(month FROM $2)::int)
    WHEN 'hour' THEN (extract(epoch FROM date_trunc('hour', $3)) - extract(epoch FROM date_trunc('hour', $2)))::int / 3600
    WHEN 'minute' THEN (extract(epoch FROM date_trunc('minute', $3)) - extract(epoch FROM date_trunc('minute', $2)))::int / 60
    WHEN 'second' THEN (extract(epoch FROM date_trunc('second', $3)) - extract(epoch FROM date_trunc('second', $2)))::int
    ELSE ($3::date - $2::date) END $$;
CREATE FUNCTION datepart(text, timestamp) RETURNS integer IMMUTABLE LANGUAGE sql AS $$
  SELECT CASE lower($1) WHEN 'yy' THEN extract(year FROM $2) WHEN 'yyyy' THEN extract(year FROM $2) WHEN 'mm' THEN extract(month FROM $2)
    WHEN 'm' THEN extract(month FROM $2) WHEN 'dd' THEN extract(day FROM $2) WHEN 'd' THEN extract(day FROM $2)
    WHEN 'qq' THEN extract(quarter FROM $2) WHEN 'dw' THEN extract(dow FROM $2) + 1 WHEN 'weekday' THEN extract(dow FROM $2) + 1
    WHEN 'dy' THEN extract(doy FROM $2) WHEN 'dayofyear' THEN extract(doy FROM $2)
    ELSE extract(epoch FROM ($2 - date_trunc('day', $2))) * 0 + date_part(lower($1), $2) END::integer $$;
CREATE FUNCTION round(double precision, integer) RETURNS numeric IMMUTABLE LANGUAGE sql AS $$ SELECT round($1::numeric, $2) $$;
CREATE FUNCTION round(numeric, integer, integer) RETURNS numeric IMMUTABLE LANGUAGE sql AS $$ SELECT CASE WHEN $3 = 0 THEN round($1, $2) ELSE trunc($1, $2) END $$;
CREATE FUNCTION space(integer) RETURNS text IMMUTABLE LANGUAGE sql AS $$ SELECT repeat(' ', $1) $$;
CREATE FUNCTION replicate(text, integer) RETURNS text IMMUTABLE LANGUAGE sql AS $$ SELECT repeat($1, $2) $$;
CREATE FUNCTION stuff(text, integer, integer, text) RETURNS text IMMUTABLE LANGUAGE sql AS $$ SELECT overlay($1 placing $4 from $2 for $3) $$;
CREATE FUNCTION tsql_style(timestamp, integer) RETURNS text IMMUTABLE LANGUAGE sql AS $$
  SELECT to_char($1, CASE $2 WHEN 101 THEN 'MM/DD/YYYY' WHEN 103 THEN 'DD/MM/YYYY' WHEN 104 THEN 'DD.MM.YYYY' WHEN 105 THEN 'DD-MM-YYYY'
    WHEN 106 THEN 'DD Mon YYYY' WHEN 107 THEN 'Mon DD, YYYY' WHEN 110 THEN 'MM-DD-YYYY' WHEN 111 THEN 'YYYY/MM/DD' WHEN 112 THEN 'YYYYMMDD'
    WHEN 120 THEN 'YYYY-MM-DD HH24:MI:SS' WHEN 121 THEN 'YYYY-MM-DD HH24:MI:SS.MS' WHEN 23 THEN 'YYYY-MM-DD' WHEN 108 THEN 'HH24:MI:SS'
    WHEN 3 THEN 'DD/MM/YY' WHEN 1 THEN 'MM/DD/YY' ELSE 'Mon DD YYYY HH12:MIAM' END) $$;
CREATE FUNCTION tsql_style(text, integer) RETURNS text IMMUTABLE LANGUAGE sql AS $$ SELECT $1 $$;
CREATE FUNCTION tsql_style(numeric, integer) RETURNS text IMMUTABLE LANGUAGE sql AS $$ SELECT $1::text $$;
CREATE FUNCTION tsql_todate(text, integer) RETURNS timestamp IMMUTABLE LANGUAGE sql AS $$
  SELECT CASE $2 WHEN 103 THEN to_timestamp($1, 'DD/MM/YYYY')::timestamp WHEN 101 THEN to_timestamp($1, 'MM/DD/YYYY')::timestamp
    WHEN 105 THEN to_timestamp($1, 'DD-MM-YYYY')::timestamp WHEN 112 THEN to_timestamp($1, 'YYYYMMDD')::timestamp ELSE $1::timestamp END $$;
-- The stand-in's own store: procedures and views as written (T-SQL), alias types.
CREATE TABLE tsql_modules (name text COLLATE ci PRIMARY KEY, kind char(1) NOT NULL, definition text NOT NULL, created timestamp NOT NULL DEFAULT localtimestamp);
CREATE TABLE tsql_types (name text COLLATE ci PRIMARY KEY, definition text NOT NULL);
