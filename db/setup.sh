#!/bin/bash
# Installs what the program and its tests need, starts a PostgreSQL cluster on port 5433 (as the
# postgres OS user) and gives it the login appuser and a fresh database emp loaded from emp.sql.
set -e
sql="$(cd "$(dirname "$0")" && pwd)/emp.sql"
cd /tmp
dpkg -s mono-complete xvfb fonts-ipafont-gothic postgresql >/dev/null 2>&1 ||
    { apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete xvfb fonts-ipafont-gothic postgresql; }
export PATH=/usr/lib/postgresql/15/bin:$PATH PGDATA=/var/tmp/emp-pgdata
if [ ! -f $PGDATA/PG_VERSION ]; then
    install -d -o postgres -m 700 $PGDATA
    su postgres -c "initdb --auth-local=peer --auth-host=scram-sha-256" >/dev/null
fi
su postgres -c "pg_ctl status" >/dev/null || su postgres -c "pg_ctl start -w -l $PGDATA/log -o '-p 5433 -k /tmp'"
su postgres -c "psql -h /tmp -p 5433 -q -v ON_ERROR_STOP=1" <<'SQL'
SET client_min_messages = warning;
DROP DATABASE IF EXISTS emp WITH (FORCE);
DROP ROLE IF EXISTS appuser;
CREATE ROLE appuser LOGIN PASSWORD '<password>';
CREATE DATABASE emp OWNER appuser;
SQL
PGPASSWORD='<password>' psql -h localhost -p 5433 -U appuser -q -v ON_ERROR_STOP=1 -f "$sql" emp
