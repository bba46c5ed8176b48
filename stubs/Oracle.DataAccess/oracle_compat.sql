-- Stand-in side of the Oracle client: what Oracle's SQL uses and PostgreSQL lacks.
CREATE OR REPLACE FUNCTION nvl(anycompatible, anycompatible) RETURNS anycompatible
    AS 'SELECT COALESCE($1, $2)' LANGUAGE sql IMMUTABLE;
CREATE OR REPLACE VIEW dual AS SELECT 'X'::varchar(1) AS dummy;
