-- Part of the SQL Server stand-in: the catalog views and functions; run again when this file changes.
DROP SCHEMA IF EXISTS tsql_sys, sys, tsql_information_schema CASCADE;
-- Catalog views the code queries (sysobjects, sys.tables, sys.all_objects, INFORMATION_SCHEMA, sysdatabases).
CREATE SCHEMA tsql_sys;
CREATE VIEW tsql_sys.tsql_objects AS
  SELECT coalesce(obj_description(c.oid, 'pg_class'), c.relname)::varchar(128) COLLATE ci AS name, c.oid::int AS id,
         CASE c.relkind WHEN 'v' THEN 'V ' ELSE 'U ' END::char(2) AS xtype, c.relname AS pgname
    FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace
   WHERE n.nspname = 'public' AND c.relkind IN ('r', 'v', 'p') AND c.relname NOT LIKE 'tsql\_%'
  UNION ALL
  SELECT m.name::varchar(128) COLLATE ci, (hashtext(lower(m.name)) & 2147483647)::int, 'P '::char(2), NULL FROM tsql_modules m WHERE m.kind = 'P'
  UNION ALL
  SELECT coalesce(obj_description(k.oid, 'pg_constraint'), k.conname)::varchar(128) COLLATE ci, k.oid::int,
         CASE k.contype WHEN 'p' THEN 'PK' WHEN 'f' THEN 'F ' WHEN 'u' THEN 'UQ' ELSE 'C ' END::char(2), NULL
    FROM pg_constraint k JOIN pg_namespace n ON n.oid = k.connamespace WHERE n.nspname = 'public' AND k.contype IN ('p', 'f', 'u', 'c');
CREATE VIEW tsql_sys.sysobjects AS
  SELECT name, id, xtype, rtrim(xtype)::varchar(2) AS type, 1 AS uid, localtimestamp(3)::timestamp AS crdate FROM tsql_sys.tsql_objects;
CREATE VIEW tsql_sys.sysdatabases AS
  SELECT datname::varchar(128) COLLATE ci AS name, oid::int AS dbid FROM pg_database WHERE datname NOT IN ('postgres', 'template0', 'template1', 'tsql_template');
CREATE VIEW tsql_sys.syscolumns AS
  SELECT coalesce(col_description(a.attrelid, a.attnum), a.attname)::varchar(128) COLLATE ci AS name, a.attrelid::int AS id, a.attnum::int AS colid
    FROM pg_attribute a JOIN pg_class c ON c.oid = a.attrelid JOIN pg_namespace n ON n.oid = c.relnamespace
   WHERE n.nspname = 'public' AND a.attnum > 0 AND NOT a.attisdropped;
CREATE SCHEMA sys;
CREATE VIEW sys.tables AS SELECT name, id AS object_id, 1 AS schema_id, 'U'::varchar(2) AS type, 'USER_TABLE'::varchar(60) AS type_desc, crdate AS create_date FROM tsql_sys.sysobjects WHERE xtype = 'U ';
CREATE VIEW sys.views AS SELECT name, id AS object_id, 1 AS schema_id, 'V'::varchar(2) AS type FROM tsql_sys.sysobjects WHERE xtype = 'V ';
CREATE VIEW sys.procedures AS SELECT name, id AS object_id, 1 AS schema_id, 'P'::varchar(2) AS type FROM tsql_sys.sysobjects WHERE xtype = 'P ';
CREATE VIEW sys.objects AS SELECT name, id AS object_id, 1 AS schema_id, rtrim(xtype)::varchar(2) AS type,
    (CASE rtrim(xtype) WHEN 'U' THEN 'USER_TABLE' WHEN 'V' THEN 'VIEW' WHEN 'P' THEN 'SQL_STORED_PROCEDURE' WHEN 'PK' THEN 'PRIMARY_KEY_CONSTRAINT'
       WHEN 'F' THEN 'FOREIGN_KEY_CONSTRAINT' ELSE 'CHECK_CONSTRAINT' END)::varchar(60) AS type_desc, crdate AS create_date FROM tsql_sys.sysobjects;
CREATE VIEW sys.all_objects AS SELECT * FROM sys.objects;
CREATE VIEW sys.columns AS SELECT id AS object_id, name, colid AS column_id FROM tsql_sys.syscolumns;
CREATE VIEW sys.indexes AS
  SELECT regexp_replace(i.relname, '^' || t.relname || '__', '')::varchar(128) COLLATE ci AS name, t.oid::int AS object_id, i.oid::int AS index_id,
         (CASE WHEN x.indisclustered OR x.indisprimary THEN 1 ELSE 2 END) AS type, x.indisprimary AS is_primary_key, x.indisunique AS is_unique
    FROM pg_index x JOIN pg_class i ON i.oid = x.indexrelid JOIN pg_class t ON t.oid = x.indrelid JOIN pg_namespace n ON n.oid = t.relnamespace WHERE n.nspname = 'public';
CREATE VIEW sys.stats AS SELECT object_id, name, index_id AS stats_id FROM sys.indexes;
CREATE VIEW sys.databases AS SELECT name, dbid AS database_id FROM tsql_sys.sysdatabases;
CREATE SCHEMA tsql_information_schema;
CREATE VIEW tsql_information_schema.tables AS
  SELECT current_database()::varchar(128) COLLATE ci AS table_catalog, 'dbo'::varchar(128) COLLATE ci AS table_schema, o.name AS table_name,
         (CASE WHEN o.xtype = 'V ' THEN 'VIEW' ELSE 'BASE TABLE' END)::varchar(10) AS table_type
    FROM tsql_sys.sysobjects o WHERE o.xtype IN ('U ', 'V ');
CREATE VIEW tsql_information_schema.columns AS
  SELECT current_database()::varchar(128) COLLATE ci AS table_catalog, 'dbo'::varchar(128) COLLATE ci AS table_schema,
         coalesce(obj_description(c.oid, 'pg_class'), c.relname)::varchar(128) COLLATE ci AS table_name,
         coalesce(col_description(c.oid, a.attnum), a.attname)::varchar(128) COLLATE ci AS column_name,
         a.attnum::int AS ordinal_position,
         (CASE WHEN a.attnotnull THEN 'NO' ELSE 'YES' END)::varchar(3) AS is_nullable,
         (CASE format_type(coalesce(nullif(t.typbasetype, 0), a.atttypid), NULL) WHEN 'integer' THEN 'int' WHEN 'boolean' THEN 'bit' WHEN 'character varying' THEN 'nvarchar'
            WHEN 'text' THEN 'nvarchar' WHEN 'numeric' THEN 'decimal' WHEN 'double precision' THEN 'float' WHEN 'timestamp without time zone' THEN 'datetime'
            WHEN 'character' THEN 'nchar' WHEN 'uuid' THEN 'uniqueidentifier' ELSE format_type(coalesce(nullif(t.typbasetype, 0), a.atttypid), NULL) END)::varchar(128) AS data_type,
         (CASE WHEN coalesce(nullif(t.typbasetype, 0), a.atttypid) IN (1043, 1042) THEN (coalesce(nullif(t.typtypmod, -1), a.atttypmod) - 4)
               WHEN coalesce(nullif(t.typbasetype, 0), a.atttypid) = 25 THEN -1 END)::int AS character_maximum_length,
         (CASE WHEN coalesce(nullif(t.typbasetype, 0), a.atttypid) = 1700 THEN ((coalesce(nullif(t.typtypmod, -1), a.atttypmod) - 4) >> 16) END)::int AS numeric_precision,
         (CASE WHEN coalesce(nullif(t.typbasetype, 0), a.atttypid) = 1700 THEN ((coalesce(nullif(t.typtypmod, -1), a.atttypmod) - 4) & 65535) END)::int AS numeric_scale,
         pg_get_expr(d.adbin, d.adrelid)::varchar(4000) AS column_default
    FROM pg_attribute a JOIN pg_class c ON c.oid = a.attrelid JOIN pg_namespace n ON n.oid = c.relnamespace JOIN pg_type t ON t.oid = a.atttypid
    LEFT JOIN pg_attrdef d ON d.adrelid = a.attrelid AND d.adnum = a.attnum
   WHERE n.nspname = 'public' AND c.relkind IN ('r', 'v') AND a.attnum > 0 AND NOT a.attisdropped AND c.relname NOT LIKE 'tsql\_%';
CREATE OR REPLACE FUNCTION object_id(text) RETURNS integer STABLE LANGUAGE sql AS $$
  WITH n AS (SELECT lower(regexp_replace(regexp_replace($1, '^.*\.', ''), '[\[\]]', '', 'g')) AS nm)
  SELECT CASE WHEN strpos($1, '#') > 0 THEN to_regclass(quote_ident(lower(substr($1, strpos($1, '#')))))::oid::int
    ELSE coalesce(
      (SELECT c.oid::int FROM pg_class c, n WHERE c.relnamespace = 'public'::regnamespace AND c.relname = n.nm AND c.relkind IN ('r', 'v', 'p')),
      (SELECT (hashtext(lower(m.name)) & 2147483647)::int FROM tsql_modules m, n WHERE m.kind = 'P' AND lower(m.name) = n.nm),
      (SELECT k.oid::int FROM pg_constraint k, n WHERE k.connamespace = 'public'::regnamespace AND k.conname = n.nm LIMIT 1)) END $$;
CREATE OR REPLACE FUNCTION object_id(text, text) RETURNS integer STABLE LANGUAGE sql AS $$ SELECT object_id($1) $$;
CREATE OR REPLACE FUNCTION objectproperty(integer, text) RETURNS integer STABLE LANGUAGE sql AS $$
  SELECT CASE lower($2)
    WHEN 'isprocedure' THEN (SELECT CASE WHEN EXISTS (SELECT 1 FROM tsql_modules WHERE kind = 'P' AND (hashtext(lower(name)) & 2147483647) = $1) THEN 1 ELSE 0 END)
    WHEN 'isusertable' THEN (SELECT CASE WHEN EXISTS (SELECT 1 FROM pg_class WHERE oid = $1::oid AND relkind = 'r') THEN 1 ELSE 0 END)
    WHEN 'istable' THEN (SELECT CASE WHEN EXISTS (SELECT 1 FROM pg_class WHERE oid = $1::oid AND relkind = 'r') THEN 1 ELSE 0 END)
    WHEN 'isview' THEN (SELECT CASE WHEN EXISTS (SELECT 1 FROM pg_class WHERE oid = $1::oid AND relkind = 'v') THEN 1 ELSE 0 END) END $$;
CREATE OR REPLACE FUNCTION col_length(text, text) RETURNS integer STABLE LANGUAGE sql AS $$
  SELECT CASE WHEN data_type IN ('nvarchar', 'nchar') THEN CASE WHEN character_maximum_length = -1 THEN -1 ELSE 2 * character_maximum_length END
     WHEN data_type = 'int' THEN 4 WHEN data_type = 'bit' THEN 1 WHEN data_type = 'datetime' THEN 8 WHEN data_type = 'float' THEN 8 WHEN data_type = 'bigint' THEN 8
     WHEN data_type = 'smallint' THEN 2 ELSE 17 END
    FROM tsql_information_schema.columns WHERE table_name = regexp_replace($1, '^(dbo\.)', '', 'i') AND column_name = $2 LIMIT 1 $$;
CREATE OR REPLACE FUNCTION db_name() RETURNS text STABLE LANGUAGE sql AS $$ SELECT current_database()::text $$;
CREATE OR REPLACE FUNCTION newid() RETURNS uuid VOLATILE LANGUAGE sql AS $$ SELECT gen_random_uuid() $$;
-- String searches compare without case, as the default collation of SQL Server does (PostgreSQL's
-- case-insensitive collation can't search inside strings).
CREATE OR REPLACE FUNCTION charindex(text, text) RETURNS integer IMMUTABLE LANGUAGE sql AS $$ SELECT strpos(lower($2) COLLATE "C", lower($1) COLLATE "C") $$;
CREATE OR REPLACE FUNCTION charindex(text, text, integer) RETURNS integer IMMUTABLE LANGUAGE sql AS $$
  SELECT CASE WHEN strpos(substr(lower($2) COLLATE "C", greatest($3, 1)), lower($1) COLLATE "C") = 0 THEN 0
    ELSE strpos(substr(lower($2) COLLATE "C", greatest($3, 1)), lower($1) COLLATE "C") + greatest($3, 1) - 1 END $$;
CREATE OR REPLACE FUNCTION tsql_replace(text, text, text) RETURNS text IMMUTABLE LANGUAGE sql AS $$
  SELECT CASE WHEN $2 COLLATE "C" = '' THEN $1 ELSE regexp_replace($1 COLLATE "C", regexp_replace($2 COLLATE "C", '([.^$*+?()\[\]{}|\\])', '\\\1', 'g'),
    replace($3 COLLATE "C", '\', '\\'), 'gi') END $$;
-- ISNUMERIC: a pattern match, which PostgreSQL runs only under a deterministic collation.
CREATE OR REPLACE FUNCTION isnumeric(text) RETURNS integer IMMUTABLE LANGUAGE sql AS $$ SELECT CASE WHEN $1 COLLATE "C" ~ '^\s*[-+]?(\d+\.?\d*|\.\d+)([eE][-+]?\d+)?\s*$' THEN 1 ELSE 0 END $$;
CREATE OR REPLACE FUNCTION patindex(text, text) RETURNS integer IMMUTABLE LANGUAGE sql AS $$
  SELECT coalesce((SELECT min(i) FROM generate_series(1, greatest(length($2), 1)) i WHERE substr($2 COLLATE "C", i) ILIKE trim(leading '%' from $1) COLLATE "C"), 0) $$;
-- Character data compares as with SQL Server: trailing blanks don't count in =, <>, <, >, IN, joins, keys, GROUP BY and
-- DISTINCT (PostgreSQL's blank-padded comparisons, given to varchar with index and hash support); LIKE keeps them.
DO $$ BEGIN IF to_regprocedure('tsql_vccmp(varchar, varchar)') IS NULL THEN
  CREATE FUNCTION tsql_vceq(varchar, varchar) RETURNS boolean LANGUAGE internal IMMUTABLE STRICT AS 'bpchareq';
  CREATE FUNCTION tsql_vcne(varchar, varchar) RETURNS boolean LANGUAGE internal IMMUTABLE STRICT AS 'bpcharne';
  CREATE FUNCTION tsql_vclt(varchar, varchar) RETURNS boolean LANGUAGE internal IMMUTABLE STRICT AS 'bpcharlt';
  CREATE FUNCTION tsql_vcle(varchar, varchar) RETURNS boolean LANGUAGE internal IMMUTABLE STRICT AS 'bpcharle';
  CREATE FUNCTION tsql_vcgt(varchar, varchar) RETURNS boolean LANGUAGE internal IMMUTABLE STRICT AS 'bpchargt';
  CREATE FUNCTION tsql_vcge(varchar, varchar) RETURNS boolean LANGUAGE internal IMMUTABLE STRICT AS 'bpcharge';
  CREATE FUNCTION tsql_vccmp(varchar, varchar) RETURNS integer LANGUAGE internal IMMUTABLE STRICT AS 'bpcharcmp';
  CREATE FUNCTION tsql_vchash(varchar) RETURNS integer LANGUAGE internal IMMUTABLE STRICT AS 'hashbpchar';
  CREATE OPERATOR = (leftarg = varchar, rightarg = varchar, function = tsql_vceq, commutator = =, negator = <>, restrict = eqsel, join = eqjoinsel, hashes, merges);
  CREATE OPERATOR <> (leftarg = varchar, rightarg = varchar, function = tsql_vcne, commutator = <>, negator = =, restrict = neqsel, join = neqjoinsel);
  CREATE OPERATOR < (leftarg = varchar, rightarg = varchar, function = tsql_vclt, commutator = >, negator = >=, restrict = scalarltsel, join = scalarltjoinsel);
  CREATE OPERATOR <= (leftarg = varchar, rightarg = varchar, function = tsql_vcle, commutator = >=, negator = >, restrict = scalarlesel, join = scalarlejoinsel);
  CREATE OPERATOR > (leftarg = varchar, rightarg = varchar, function = tsql_vcgt, commutator = <, negator = <=, restrict = scalargtsel, join = scalargtjoinsel);
  CREATE OPERATOR >= (leftarg = varchar, rightarg = varchar, function = tsql_vcge, commutator = <=, negator = <, restrict = scalargesel, join = scalargejoinsel);
  CREATE OPERATOR CLASS tsql_varchar_ops DEFAULT FOR TYPE varchar USING btree AS
    OPERATOR 1 <, OPERATOR 2 <=, OPERATOR 3 =, OPERATOR 4 >=, OPERATOR 5 >, FUNCTION 1 tsql_vccmp(varchar, varchar);
  CREATE OPERATOR CLASS tsql_varchar_ops DEFAULT FOR TYPE varchar USING hash AS OPERATOR 1 =, FUNCTION 1 tsql_vchash(varchar);
END IF; END $$;
