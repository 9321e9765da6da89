#!/usr/bin/env bash
# Starts PostgreSQL on 127.0.0.1:<port> (default 5433) as the ORCA database stand-in: database
# "orca", user "orca", the tables of orca_schema.sql. PostgreSQL refuses to run as root, so as root
# it runs as the postgres user. Does nothing when a server already answers on that port.
set -e
port=${1:-5433}
dir=/tmp/orca-pg-$port
bin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -n 1)
run() { if [ "$(id -u)" = 0 ]; then su postgres -s /bin/bash -c "$*"; else bash -c "$*"; fi; }

"$bin/pg_isready" -q -h 127.0.0.1 -p "$port" && exit 0
rm -rf "$dir"
mkdir -p "$dir"
[ "$(id -u)" = 0 ] && chown postgres "$dir"
run "'$bin/initdb' -D '$dir/data' -U orca -A trust -E UTF8 --locale=C" > /dev/null
run "'$bin/pg_ctl' -D '$dir/data' -l '$dir/log' -o \"-h 127.0.0.1 -p $port -k '$dir'\" -w start" > /dev/null
run "'$bin/psql' -q -h 127.0.0.1 -p $port -U orca -d postgres -c 'CREATE DATABASE orca'"
run "'$bin/psql' -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -p $port -U orca -d orca" < "$(dirname "$0")/orca_schema.sql"
