#!/usr/bin/env bash
# Starts the PostgreSQL server from Debian's packages on this machine (localhost:5432) and makes the
# database and login that the library's example and tests reach through ODBC:
#   Driver={PostgreSQL Unicode};Server=localhost;Port=5432;Database=toolkits;Uid=toolkits;Pwd=toolkits;
set -euo pipefail
version=$(ls /etc/postgresql | sort -n | tail -1)
pg_ctlcluster "$version" main status >/dev/null 2>&1 || pg_ctlcluster "$version" main start
as_postgres() { su postgres -c "psql -qtAc \"$1\""; }
[ "$(as_postgres "select 1 from pg_roles where rolname='toolkits'")" = 1 ] ||
  as_postgres "create role toolkits login password 'toolkits'"
[ "$(as_postgres "select 1 from pg_database where datname='toolkits'")" = 1 ] ||
  as_postgres "create database toolkits owner toolkits"
echo "database toolkits ready on localhost:5432"
