-- Stands in for the Access (Jet) SQL functions and operator that the program's SQL (SQLType 0) uses and
-- PostgreSQL lacks: ISNULL(x), IIF(b, x, y), Format(date, 'yyyymmdd'...) and + between strings.

-- ISNULL(x): True when x is Null (the one-argument Access form).
CREATE FUNCTION isnull(anycompatible) RETURNS boolean
    LANGUAGE sql IMMUTABLE AS 'SELECT $1 IS NULL';

-- IIF(b, x, y): x when b is True, else y.
CREATE FUNCTION iif(boolean, anycompatible, anycompatible) RETURNS anycompatible
    LANGUAGE sql IMMUTABLE AS 'SELECT CASE WHEN $1 THEN $2 ELSE $3 END';

-- Format(d, f): Access tokens yyyy, mm, dd, hh, nn, ss in f (any case) become to_char's yyyy, mm, dd, HH24, MI, ss.
CREATE FUNCTION format(timestamp, text) RETURNS text
    LANGUAGE sql STABLE AS $$SELECT to_char($1, replace(replace(lower($2), 'hh', 'HH24'), 'nn', 'MI'))$$;
CREATE FUNCTION format(timestamptz, text) RETURNS text
    LANGUAGE sql STABLE AS 'SELECT format($1::timestamp, $2)';
CREATE FUNCTION format(date, text) RETURNS text
    LANGUAGE sql STABLE AS 'SELECT format($1::timestamp, $2)';

-- 'a' + 'b': string concatenation.
CREATE FUNCTION access_concat(text, text) RETURNS text
    LANGUAGE sql IMMUTABLE AS 'SELECT $1 || $2';
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = access_concat);
