#!/bin/bash
# Stand-in for the ORCA server: starts this machine's PostgreSQL (on 127.0.0.1:5432) and makes
# the database orca from stubs/orca.sql once, owned by the user orca with the password orca.
set -e
cd "$(dirname "$0")"
service postgresql start >/dev/null
as_postgres() { su postgres -c "psql -tAc \"$1\""; }
[ "$(as_postgres "SELECT 1 FROM pg_roles WHERE rolname='orca'")" = 1 ] || as_postgres "CREATE ROLE orca LOGIN PASSWORD 'orca'"
if [ "$(as_postgres "SELECT 1 FROM pg_database WHERE datname='orca'")" != 1 ]; then
    as_postgres "CREATE DATABASE orca OWNER orca"
    PGPASSWORD=orca psql -q -h 127.0.0.1 -U orca -d orca -f orca.sql
fi
