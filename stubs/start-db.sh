#!/usr/bin/env bash
# Stand-in for the Oracle server: starts Debian's PostgreSQL 15 on this machine, listening on
# localhost only, with a demo user, its own database and schema, a few demo tables and the Oracle
# dictionary views of stubs/oracle_dictionary.sql. Running it again is harmless.
# Log in with user demo, password demo_pw and host string localhost/demo (or just demo).
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
bin=/usr/lib/postgresql/15/bin
data=${DBN2_PGDATA:-/var/lib/postgresql/dbn2}
port=${DBN2_PGPORT:-5432}

as_pg() {
  if [ "$(id -un)" = postgres ]; then "$@"
  elif [ "$(id -u)" -eq 0 ]; then runuser -u postgres -- "$@"
  else sudo -u postgres "$@"; fi
}
psql_pg() { as_pg env PGOPTIONS='-c client_min_messages=warning' psql -h /tmp -p "$port" -v ON_ERROR_STOP=1 -q "$@"; }

if ! as_pg test -f "$data/PG_VERSION"; then
  as_pg mkdir -p "$data"
  as_pg "$bin/initdb" -D "$data" -E UTF8 --locale=C.UTF-8 --auth-local=peer --auth-host=scram-sha-256 >/dev/null
fi
if ! as_pg "$bin/pg_ctl" -D "$data" status >/dev/null 2>&1; then
  as_pg "$bin/pg_ctl" -D "$data" -w -l "$data/server.log" \
    -o "-c listen_addresses=localhost -p $port -k /tmp" start >/dev/null
fi

psql_pg -d postgres <<'SQL'
SELECT 'CREATE ROLE demo LOGIN' WHERE NOT EXISTS (SELECT 1 FROM pg_roles WHERE rolname = 'demo')\gexec
ALTER ROLE demo PASSWORD 'demo_pw';
SELECT 'CREATE DATABASE demo OWNER demo' WHERE NOT EXISTS (SELECT 1 FROM pg_database WHERE datname = 'demo')\gexec
SQL
psql_pg -d demo -f "$here/oracle_dictionary.sql"
psql_pg -d demo <<'SQL'
CREATE SCHEMA IF NOT EXISTS demo AUTHORIZATION demo;
SET ROLE demo;
SET search_path = demo;
CREATE TABLE IF NOT EXISTS dept (
    deptno  integer PRIMARY KEY,
    dname   varchar(14),
    loc     char(8)
);
CREATE TABLE IF NOT EXISTS emp (
    empno    integer PRIMARY KEY,
    ename    varchar(10),
    job      char(9),
    sal      numeric(7,2),
    comm     double precision,
    hiredate timestamp,
    deptno   integer REFERENCES dept
);
INSERT INTO dept VALUES (10, 'ACCOUNTING', 'TOKYO'), (20, 'RESEARCH', 'OSAKA')
    ON CONFLICT DO NOTHING;
INSERT INTO emp VALUES
    (7369, 'SMITH', 'CLERK', 800.00, NULL, '1980-12-17 00:00:00', 20),
    (7499, 'ALLEN', 'SALESMAN', 1600.00, 300.5, '1981-02-20 09:30:00', 10)
    ON CONFLICT DO NOTHING;
SQL
echo "start-db: PostgreSQL on localhost:$port; log in as demo / demo_pw, host string localhost/demo"
