' Stand-in for SQL Server: the functions and operators that each PostgreSQL database gets so that translated T-SQL runs.
Public Module Helpers
    Public Const Version As Integer = 9

    Public Function Script() As String
        Dim ops As New Text.StringBuilder(), cmp As New Text.StringBuilder()
        ' SQL Server compares text with numbers by turning the text into a number.
        For Each op In {"=", "<>", "<", ">", "<=", ">="}
            For Each nt In {"integer", "bigint", "numeric"}
                ops.AppendLine($"CREATE OPERATOR {op} (LEFTARG = text, RIGHTARG = {nt}, FUNCTION = ts_cmp_{Name(op)});")
                ops.AppendLine($"CREATE OPERATOR {op} (LEFTARG = {nt}, RIGHTARG = text, FUNCTION = ts_cmpr_{Name(op)});")
                ' The text side is trimmed and cast to numeric whatever the number type on the
                ' other side, so '1.5' = 1 gives false here. SQL Server instead converts the text
                ' to int and fails on '1.5' with a conversion error. Text that is not a number
                ' fails in both.
                cmp.AppendLine($"CREATE OR REPLACE FUNCTION ts_cmp_{Name(op)}(text, {nt}) RETURNS boolean LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT trim($1)::numeric {op} $2 $$;")
                cmp.AppendLine($"CREATE OR REPLACE FUNCTION ts_cmpr_{Name(op)}({nt}, text) RETURNS boolean LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 {op} trim($2)::numeric $$;")
            Next
        Next
        For Each nt In {"integer", "bigint", "numeric"}
            ops.AppendLine($"CREATE OPERATOR ~~* (LEFTARG = {nt}, RIGHTARG = text, FUNCTION = ts_ilike);")
            ops.AppendLine($"CREATE OPERATOR !~~* (LEFTARG = {nt}, RIGHTARG = text, FUNCTION = ts_nilike);")
            cmp.AppendLine($"CREATE OR REPLACE FUNCTION ts_ilike({nt}, text) RETURNS boolean LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1::text ILIKE $2 $$;")
            cmp.AppendLine($"CREATE OR REPLACE FUNCTION ts_nilike({nt}, text) RETURNS boolean LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1::text NOT ILIKE $2 $$;")
        Next
        Return "CREATE EXTENSION IF NOT EXISTS citext;" & vbLf &
            "CREATE TABLE IF NOT EXISTS ts_names(tname text NOT NULL, lname text NOT NULL, spelling text NOT NULL, PRIMARY KEY (tname, lname));" & vbLf &
            cmp.ToString() & Body & vbLf &
            "DO $do$ BEGIN" & vbLf & String.Join(vbLf, (Ops0 & ops.ToString()).Split(vbLf).Where(Function(l) l.Trim() <> "").Select(
                Function(l) "BEGIN " & l & " EXCEPTION WHEN duplicate_function OR duplicate_object THEN NULL; END;")) & vbLf & "END $do$;" & vbLf &
            $"CREATE OR REPLACE FUNCTION ts_version() RETURNS integer LANGUAGE sql IMMUTABLE AS $$ SELECT {Version} $$;"
    End Function

    Private Function Name(op As String) As String
        Select Case op
            Case "=" : Return "eq"
            Case "<>" : Return "ne"
            Case "<" : Return "lt"
            Case ">" : Return "gt"
            Case "<=" : Return "le"
            Case Else : Return "ge"
        End Select
    End Function

    Private Const Ops0 As String = "
CREATE CAST (bytea AS text) WITH FUNCTION ts_bytea_text(bytea) AS IMPLICIT;
CREATE CAST (bytea AS citext) WITH FUNCTION ts_bytea_citext(bytea) AS IMPLICIT;
CREATE CAST (bytea AS varchar) WITH FUNCTION ts_bytea_varchar(bytea) AS IMPLICIT;
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = ts_cat);
CREATE OPERATOR + (LEFTARG = timestamp, RIGHTARG = numeric, FUNCTION = ts_addays);
CREATE OPERATOR - (LEFTARG = timestamp, RIGHTARG = numeric, FUNCTION = ts_subdays);
CREATE OPERATOR + (LEFTARG = timestamp, RIGHTARG = integer, FUNCTION = ts_addays);
CREATE OPERATOR - (LEFTARG = timestamp, RIGHTARG = integer, FUNCTION = ts_subdays);
"

    ''' <summary>
    ''' ts_replicate and ts_space pass a negative count to repeat, which returns an empty string,
    ''' while SQL Server's REPLICATE and SPACE return NULL for a negative count.
    ''' </summary>
    Private Const Body As String = "
CREATE OR REPLACE FUNCTION ts_bytea_text(bytea) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT convert_from($1, 'UTF8') $$;
CREATE OR REPLACE FUNCTION ts_bytea_varchar(bytea) RETURNS varchar LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT convert_from($1, 'UTF8') $$;
CREATE OR REPLACE FUNCTION ts_bytea_citext(bytea) RETURNS citext LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT convert_from($1, 'UTF8')::citext $$;
CREATE OR REPLACE FUNCTION ts_cat(text, text) RETURNS citext LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT ($1 || $2)::citext $$;
CREATE OR REPLACE FUNCTION ts_empty(anyelement) RETURNS anyelement LANGUAGE plpgsql STABLE AS $$ DECLARE r ALIAS FOR $0; t text := pg_typeof($1)::text; BEGIN
  EXECUTE format('SELECT %L::%s', CASE WHEN t LIKE 'timestamp%' OR t = 'date' THEN '1900-01-01' WHEN t IN ('text', 'citext', 'bytea') OR t LIKE 'char%' THEN '' ELSE '0' END, t) INTO r; RETURN r; END $$;
CREATE OR REPLACE FUNCTION ts_addays(timestamp, numeric) RETURNS timestamp LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 + $2 * interval '1 day' $$;
CREATE OR REPLACE FUNCTION ts_subdays(timestamp, numeric) RETURNS timestamp LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 - $2 * interval '1 day' $$;
CREATE OR REPLACE FUNCTION ts_addays(timestamp, integer) RETURNS timestamp LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 + $2 * interval '1 day' $$;
CREATE OR REPLACE FUNCTION ts_subdays(timestamp, integer) RETURNS timestamp LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 - $2 * interval '1 day' $$;
CREATE OR REPLACE FUNCTION ts_getdate() RETURNS timestamp(3) LANGUAGE sql VOLATILE AS $$ SELECT clock_timestamp()::timestamp(3) $$;
CREATE OR REPLACE FUNCTION ts_len(anynonarray) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT length(rtrim($1::text)) $$;
CREATE OR REPLACE FUNCTION ts_len(text) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT length(rtrim($1)) $$;
CREATE OR REPLACE FUNCTION ts_ltrim(text) RETURNS citext LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT ltrim($1)::citext $$;
CREATE OR REPLACE FUNCTION ts_rtrim(text) RETURNS citext LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT rtrim($1)::citext $$;
CREATE OR REPLACE FUNCTION ts_upper(text) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT upper($1) $$;
CREATE OR REPLACE FUNCTION ts_lower(text) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT lower($1) $$;
CREATE OR REPLACE FUNCTION ts_reverse(text) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT reverse($1) $$;
CREATE OR REPLACE FUNCTION ts_left(text, integer) RETURNS citext LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT left($1, greatest($2, 0))::citext $$;
CREATE OR REPLACE FUNCTION ts_right(text, integer) RETURNS citext LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT right($1, greatest($2, 0))::citext $$;
CREATE OR REPLACE FUNCTION ts_substring(text, integer, integer) RETURNS citext LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT substring($1, $2, greatest($3, 0))::citext $$;
CREATE OR REPLACE FUNCTION ts_replicate(text, integer) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT repeat($1, $2) $$;
CREATE OR REPLACE FUNCTION ts_datalength(text) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT octet_length($1) $$;
CREATE OR REPLACE FUNCTION ts_datalength(bytea) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT length($1) $$;
CREATE OR REPLACE FUNCTION ts_ltrim(anynonarray) RETURNS citext LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT ltrim($1::text)::citext $$;
CREATE OR REPLACE FUNCTION ts_rtrim(anynonarray) RETURNS citext LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT rtrim($1::text)::citext $$;
CREATE OR REPLACE FUNCTION ts_upper(anynonarray) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT upper($1::text) $$;
CREATE OR REPLACE FUNCTION ts_lower(anynonarray) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT lower($1::text) $$;
CREATE OR REPLACE FUNCTION ts_reverse(anynonarray) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT reverse($1::text) $$;
CREATE OR REPLACE FUNCTION ts_left(anynonarray, integer) RETURNS citext LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT left($1::text, greatest($2, 0))::citext $$;
CREATE OR REPLACE FUNCTION ts_right(anynonarray, integer) RETURNS citext LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT right($1::text, greatest($2, 0))::citext $$;
CREATE OR REPLACE FUNCTION ts_substring(anynonarray, integer, integer) RETURNS citext LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT substring($1::text, $2, greatest($3, 0))::citext $$;
CREATE OR REPLACE FUNCTION ts_substring(bytea, integer, integer) RETURNS bytea LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT substring($1, $2, greatest($3, 0)) $$;
CREATE OR REPLACE FUNCTION ts_charindex(text, text, integer DEFAULT 1) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS $$
  SELECT CASE WHEN p = 0 THEN 0 ELSE p + s - 1 END FROM (SELECT greatest($3, 1) AS s) a, LATERAL (SELECT strpos(lower(substr($2, greatest($3, 1))), lower($1)) AS p) b $$;
CREATE OR REPLACE FUNCTION ts_str(double precision, integer DEFAULT 10, integer DEFAULT 0) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$
  SELECT CASE WHEN length(v) > $2 THEN repeat('*', $2) ELSE lpad(v, $2) END FROM (SELECT round($1::numeric, least($3, 16))::text AS v) q $$;
CREATE OR REPLACE FUNCTION ts_space(integer) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT repeat(' ', $1) $$;
CREATE OR REPLACE FUNCTION ts_replicate(anynonarray, integer) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT repeat($1::text, $2) $$;
CREATE OR REPLACE FUNCTION ts_isnumeric(text) RETURNS integer LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE WHEN $1 ~ '^\s*[-+]?([0-9]+\.?[0-9]*|\.[0-9]+)([eE][-+]?[0-9]+)?\s*$' THEN 1 ELSE 0 END $$;
CREATE OR REPLACE FUNCTION ts_isnumeric(numeric) RETURNS integer LANGUAGE sql IMMUTABLE AS $$ SELECT CASE WHEN $1 IS NULL THEN 0 ELSE 1 END $$;
CREATE OR REPLACE FUNCTION ts_isdate(text) RETURNS integer LANGUAGE plpgsql IMMUTABLE AS $$
  BEGIN PERFORM $1::timestamp; RETURN CASE WHEN $1 IS NULL THEN 0 ELSE 1 END; EXCEPTION WHEN others THEN RETURN 0; END $$;
CREATE OR REPLACE FUNCTION ts_round(numeric, integer, integer DEFAULT 0) RETURNS numeric LANGUAGE sql IMMUTABLE STRICT AS $$
  SELECT CASE WHEN $3 <> 0 THEN trunc($1, $2) ELSE round($1, $2) END $$;
CREATE OR REPLACE FUNCTION ts_round(double precision, integer, integer DEFAULT 0) RETURNS double precision LANGUAGE sql IMMUTABLE STRICT AS $$
  SELECT ts_round($1::numeric, $2, $3)::double precision $$;
CREATE OR REPLACE FUNCTION ts_round(integer, integer, integer DEFAULT 0) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS $$
  SELECT ts_round($1::numeric, $2, $3)::integer $$;
CREATE OR REPLACE FUNCTION ts_round(bigint, integer, integer DEFAULT 0) RETURNS bigint LANGUAGE sql IMMUTABLE STRICT AS $$
  SELECT ts_round($1::numeric, $2, $3)::bigint $$;
CREATE OR REPLACE FUNCTION ts_trunc(numeric) RETURNS numeric LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT trunc($1) $$;
CREATE OR REPLACE FUNCTION ts_trunc(double precision) RETURNS double precision LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT trunc($1) $$;
CREATE OR REPLACE FUNCTION ts_trunc(integer) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 $$;
CREATE OR REPLACE FUNCTION ts_trunc(bigint) RETURNS bigint LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 $$;
CREATE OR REPLACE FUNCTION ts_trunc(text) RETURNS numeric LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT trunc(trim($1)::numeric) $$;
CREATE OR REPLACE FUNCTION ts_tobin(bytea) RETURNS bytea LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT $1 $$;
CREATE OR REPLACE FUNCTION ts_tobin(text) RETURNS bytea LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT convert_to($1, 'UTF8') $$;
CREATE OR REPLACE FUNCTION ts_tobin(bigint) RETURNS bytea LANGUAGE sql IMMUTABLE STRICT AS $$ SELECT decode(lpad(to_hex($1), 8, '0'), 'hex') $$;
CREATE OR REPLACE FUNCTION ts_fmt(text, integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT $1 $$;
CREATE OR REPLACE FUNCTION ts_fmt(integer, integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT $1::text $$;
CREATE OR REPLACE FUNCTION ts_fmt(bigint, integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT $1::text $$;
CREATE OR REPLACE FUNCTION ts_fmt(numeric, integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT $1::text $$;
CREATE OR REPLACE FUNCTION ts_fmt(double precision, integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT $1::text $$;
CREATE OR REPLACE FUNCTION ts_fmt(bytea, integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT convert_from($1, 'UTF8') $$;
CREATE OR REPLACE FUNCTION ts_fmt(uuid, integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT upper($1::text) $$;
CREATE OR REPLACE FUNCTION ts_fmt(time, integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$ SELECT $1::text $$;
CREATE OR REPLACE FUNCTION ts_fmt(timestamp, integer) RETURNS text LANGUAGE sql IMMUTABLE AS $$
  SELECT CASE $2 % 100
    WHEN 1 THEN to_char($1, CASE WHEN $2 >= 100 THEN 'MM/DD/YYYY' ELSE 'MM/DD/YY' END)
    WHEN 2 THEN to_char($1, CASE WHEN $2 >= 100 THEN 'YYYY.MM.DD' ELSE 'YY.MM.DD' END)
    WHEN 3 THEN to_char($1, CASE WHEN $2 >= 100 THEN 'DD/MM/YYYY' ELSE 'DD/MM/YY' END)
    WHEN 4 THEN to_char($1, CASE WHEN $2 >= 100 THEN 'DD.MM.YYYY' ELSE 'DD.MM.YY' END)
    WHEN 5 THEN to_char($1, CASE WHEN $2 >= 100 THEN 'DD-MM-YYYY' ELSE 'DD-MM-YY' END)
    WHEN 6 THEN to_char($1, CASE WHEN $2 >= 100 THEN 'DD Mon YYYY' ELSE 'DD Mon YY' END)
    WHEN 7 THEN to_char($1, CASE WHEN $2 >= 100 THEN 'Mon DD, YYYY' ELSE 'Mon DD, YY' END)
    WHEN 8 THEN to_char($1, 'HH24:MI:SS')
    WHEN 10 THEN to_char($1, CASE WHEN $2 >= 100 THEN 'MM-DD-YYYY' ELSE 'MM-DD-YY' END)
    WHEN 11 THEN to_char($1, CASE WHEN $2 >= 100 THEN 'YYYY/MM/DD' ELSE 'YY/MM/DD' END)
    WHEN 12 THEN to_char($1, CASE WHEN $2 >= 100 THEN 'YYYYMMDD' ELSE 'YYMMDD' END)
    WHEN 13 THEN to_char($1, 'DD Mon YYYY HH24:MI:SS:MS')
    WHEN 14 THEN to_char($1, 'HH24:MI:SS:MS')
    WHEN 20 THEN to_char($1, 'YYYY-MM-DD HH24:MI:SS')
    WHEN 21 THEN to_char($1, 'YYYY-MM-DD HH24:MI:SS.MS')
    WHEN 23 THEN to_char($1, 'YYYY-MM-DD')
    WHEN 26 THEN to_char($1, 'YYYY-MM-DD""T""HH24:MI:SS.MS')
    WHEN 9 THEN to_char($1, 'Mon ') || lpad(to_char($1, 'FMDD'), 2) || to_char($1, ' YYYY ') || lpad(to_char($1, 'FMHH12'), 2) || to_char($1, ':MI:SS:MSAM')
    ELSE to_char($1, 'Mon ') || lpad(to_char($1, 'FMDD'), 2) || to_char($1, ' YYYY ') || lpad(to_char($1, 'FMHH12'), 2) || to_char($1, ':MIAM')
  END $$;
CREATE OR REPLACE FUNCTION ts_dateadd(text, numeric, timestamp) RETURNS timestamp LANGUAGE sql IMMUTABLE STRICT AS $$
  SELECT $3 + trunc($2) * CASE $1 WHEN 'quarter' THEN interval '3 month' WHEN 'doy' THEN interval '1 day' WHEN 'dow' THEN interval '1 day'
    WHEN 'week' THEN interval '7 day' ELSE ('1 ' || $1)::interval END $$;
CREATE OR REPLACE FUNCTION ts_datediff(text, timestamp, timestamp) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS $$
  SELECT (CASE $1
    WHEN 'year' THEN extract(year FROM $3) - extract(year FROM $2)
    WHEN 'quarter' THEN (extract(year FROM $3) - extract(year FROM $2)) * 4 + extract(quarter FROM $3) - extract(quarter FROM $2)
    WHEN 'month' THEN (extract(year FROM $3) - extract(year FROM $2)) * 12 + extract(month FROM $3) - extract(month FROM $2)
    WHEN 'week' THEN ($3::date - extract(dow FROM $3)::integer - ($2::date - extract(dow FROM $2)::integer)) / 7
    WHEN 'hour' THEN extract(epoch FROM date_trunc('hour', $3) - date_trunc('hour', $2)) / 3600
    WHEN 'minute' THEN extract(epoch FROM date_trunc('minute', $3) - date_trunc('minute', $2)) / 60
    WHEN 'second' THEN extract(epoch FROM date_trunc('second', $3) - date_trunc('second', $2))
    WHEN 'millisecond' THEN extract(epoch FROM $3 - $2) * 1000
    ELSE $3::date - $2::date END)::integer $$;
CREATE OR REPLACE FUNCTION ts_datepart(text, timestamp) RETURNS integer LANGUAGE sql IMMUTABLE STRICT AS $$
  SELECT CASE $1 WHEN 'dow' THEN extract(dow FROM $2)::integer + 1 WHEN 'week' THEN extract(week FROM $2 + interval '1 day')::integer
    WHEN 'millisecond' THEN (extract(milliseconds FROM $2)::integer % 1000) ELSE date_part($1, $2)::integer END $$;
CREATE OR REPLACE FUNCTION ts_datename(text, timestamp) RETURNS text LANGUAGE sql IMMUTABLE STRICT AS $$
  SELECT CASE $1 WHEN 'month' THEN to_char($2, 'FMMonth') WHEN 'dow' THEN to_char($2, 'FMDay') ELSE ts_datepart($1, $2)::text END $$;
CREATE OR REPLACE FUNCTION ts_identity() RETURNS numeric LANGUAGE plpgsql VOLATILE AS $$
  BEGIN RETURN lastval(); EXCEPTION WHEN others THEN RETURN NULL; END $$;
CREATE OR REPLACE FUNCTION ts_object_id(text) RETURNS integer LANGUAGE sql STABLE AS $$
  SELECT to_regclass(quote_ident(lower(replace(replace(replace(regexp_replace($1, '^.*\.', ''), '[', ''), ']', ''), '""', ''))))::oid::integer $$;
CREATE SCHEMA IF NOT EXISTS sys;
CREATE OR REPLACE VIEW sys.objects AS SELECT c.relname::citext AS name, c.oid::integer AS object_id,
  CASE c.relkind WHEN 'r' THEN 'U' WHEN 'v' THEN 'V' WHEN 'i' THEN 'IX' ELSE 'S' END::citext AS type
  FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace WHERE n.nspname = 'public'
  UNION ALL SELECT p.proname::citext, p.oid::integer, 'FN'::citext FROM pg_proc p JOIN pg_namespace n ON n.oid = p.pronamespace WHERE n.nspname = 'public';
CREATE OR REPLACE VIEW sys.tables AS SELECT name, object_id, type FROM sys.objects WHERE type = 'U';
CREATE OR REPLACE VIEW sysobjects AS SELECT name, object_id AS id, type AS xtype FROM sys.objects;
CREATE OR REPLACE FUNCTION ts_resync(regclass) RETURNS void LANGUAGE plpgsql AS $$
  DECLARE c text; m bigint;
  BEGIN
    FOR c IN SELECT attname FROM pg_attribute WHERE attrelid = $1 AND attidentity <> '' AND NOT attisdropped LOOP
      EXECUTE format('SELECT max(%I) FROM %s', c, $1) INTO m;
      IF m IS NOT NULL THEN PERFORM setval(pg_get_serial_sequence($1::text, c), m); END IF;
    END LOOP;
  END $$;
CREATE OR REPLACE FUNCTION ts_resync_all() RETURNS void LANGUAGE sql AS $$
  SELECT ts_resync(c.oid) FROM pg_class c JOIN pg_namespace n ON n.oid = c.relnamespace WHERE n.nspname = 'public' AND c.relkind = 'r' $$;
"
End Module
