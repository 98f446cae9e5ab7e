-- Stand-in for the part of Oracle's data dictionary that the program reads, over PostgreSQL's own
-- catalog. Run by stubs/start-db.sh in each database as its owner; names come upper-cased, as
-- Oracle keeps them. The views belong to the administrator, so they are not the user's own tables.

CREATE OR REPLACE VIEW v$version AS
    SELECT version()::varchar AS banner, 1 AS rownum;

CREATE OR REPLACE VIEW v$instance AS
    SELECT upper(current_database())::varchar AS instance_name;

CREATE OR REPLACE VIEW user_users AS
    SELECT upper(current_user)::varchar AS username;

-- The columns of the connected user's own tables and views.
CREATE OR REPLACE VIEW user_tab_columns AS
    SELECT upper(c.relname)::varchar AS table_name,
           upper(a.attname)::varchar AS column_name,
           a.attnum::integer AS column_id
      FROM pg_class c
      JOIN pg_attribute a ON a.attrelid = c.oid
     WHERE c.relkind IN ('r', 'v', 'p')
       AND pg_get_userbyid(c.relowner) = current_user
       AND a.attnum > 0
       AND NOT a.attisdropped;

GRANT SELECT ON v$version, v$instance, user_users, user_tab_columns TO PUBLIC;
