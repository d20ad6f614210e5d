-- Stand-in for SQL Server's two-argument ISNULL, so that PostgreSQL runs the form's query unchanged.
create or replace function isnull(numeric, numeric) returns numeric as 'select coalesce($1, $2)' language sql immutable;
