-- Stand-in for SQL Server: the T-SQL functions and operators that the project's statements use
-- and PostgreSQL lacks. The stand-in's server runs this file on its new database before database/.
CREATE FUNCTION isnull(anycompatible, anycompatible) RETURNS anycompatible
    LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';
-- In steps of 1/300 second as SQL Server's datetime, so that a value read and sent back compares equal.
CREATE FUNCTION getdate() RETURNS timestamp(3) LANGUAGE sql STABLE AS
    'SELECT date_trunc(''second'', localtimestamp) + round(extract(microseconds FROM localtimestamp) % 1000000 * 0.0003) * interval ''10 ms'' / 3';
CREATE FUNCTION len(text) RETURNS integer
    LANGUAGE sql IMMUTABLE AS 'SELECT length(rtrim($1))';
CREATE FUNCTION charindex(text, text) RETURNS integer
    LANGUAGE sql IMMUTABLE AS 'SELECT strpos($2, $1)';
CREATE FUNCTION newid() RETURNS uuid
    LANGUAGE sql VOLATILE AS 'SELECT gen_random_uuid()';
-- The last identity value of the session, NULL before any, numeric as in SQL Server.
CREATE FUNCTION scope_identity() RETURNS numeric LANGUAGE plpgsql VOLATILE AS
    'BEGIN RETURN lastval(); EXCEPTION WHEN object_not_in_prerequisite_state THEN RETURN NULL; END';
-- + joins strings.
CREATE FUNCTION tsql_concat(text, text) RETURNS text
    LANGUAGE sql IMMUTABLE AS 'SELECT $1 || $2';
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = tsql_concat);
-- bit columns (boolean here) take and compare with 0 and 1.
UPDATE pg_cast SET castcontext = 'a'
    WHERE castsource = 'integer'::regtype AND casttarget = 'boolean'::regtype;
CREATE FUNCTION tsql_booleq(boolean, integer) RETURNS boolean
    LANGUAGE sql IMMUTABLE AS 'SELECT $1 = ($2 <> 0)';
CREATE FUNCTION tsql_boolne(boolean, integer) RETURNS boolean
    LANGUAGE sql IMMUTABLE AS 'SELECT $1 <> ($2 <> 0)';
CREATE OPERATOR = (LEFTARG = boolean, RIGHTARG = integer, FUNCTION = tsql_booleq);
CREATE OPERATOR <> (LEFTARG = boolean, RIGHTARG = integer, FUNCTION = tsql_boolne);
