#!/bin/bash
# Database stand-in: the programs' database server cannot be had here, so this starts a PostgreSQL
# cluster on 127.0.0.1 (reached through unixODBC and psqlODBC, see odbc.ini) with the logins,
# roles and starting objects the programs expect:
#   database mill    the plainest "7.9" database (seed.sql)
#   database mill78  an older database whose sysinfo has no sps_url column
#   logins sa and "MILLORA" (the two logins the programs accept), roles millennium_admin and mill.
# Usage: start-db.sh [--reset | --stop]
#   (no option) init the cluster if needed, start it if it is not running, create missing databases
#   --reset     drop and recreate both databases from the seed
#   --stop      stop the cluster
# Settings: PGSTUB_DIR (data, default /tmp/pgstub), PGSTUB_PORT (default 54329, as in odbc.ini),
#           PGBIN (default /usr/lib/postgresql/15/bin).
set -e
HERE=$(cd "$(dirname "$0")" && pwd)
PGBIN=${PGBIN:-/usr/lib/postgresql/15/bin}
DIR=${PGSTUB_DIR:-/tmp/pgstub}
PORT=${PGSTUB_PORT:-54329}

# PostgreSQL refuses to run as root: run it as the postgres account then.
if [ "$(id -u)" = 0 ]; then
	AS="runuser -u postgres --"
else
	AS=""
fi
pg() { $AS "$PGBIN/$@"; }
psql_as() { local user=$1 db=$2; shift 2; $AS "$PGBIN/psql" -X -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -p "$PORT" -U "$user" -d "$db" "$@"; }

if [ "$1" = "--stop" ]; then
	[ -f "$DIR/data/postmaster.pid" ] && pg pg_ctl -D "$DIR/data" -m fast stop
	exit 0
fi

if [ ! -f "$DIR/data/PG_VERSION" ]; then
	mkdir -p "$DIR"
	[ -n "$AS" ] && chown postgres "$DIR"
	pg initdb -D "$DIR/data" -U postgres --auth=trust -E UTF8 --locale=C >"$DIR/initdb.log"
fi
if ! pg pg_ctl -D "$DIR/data" status >/dev/null 2>&1; then
	pg pg_ctl -D "$DIR/data" -l "$DIR/server.log" -w \
		-o "-c listen_addresses=127.0.0.1 -c port=$PORT -c unix_socket_directories=$DIR" start >/dev/null
fi

psql_as postgres postgres <<'SQL'
select 'create role sa login superuser' where not exists (select 1 from pg_roles where rolname = 'sa') \gexec
select 'create role "MILLORA" login superuser' where not exists (select 1 from pg_roles where rolname = 'MILLORA') \gexec
select 'create role millennium_admin' where not exists (select 1 from pg_roles where rolname = 'millennium_admin') \gexec
select 'create role mill' where not exists (select 1 from pg_roles where rolname = 'mill') \gexec
SQL

if [ "$1" = "--reset" ]; then
	psql_as postgres postgres -c "drop database if exists mill with (force)" -c "drop database if exists mill78 with (force)"
fi

exists() { [ "$(psql_as postgres postgres -tA -c "select 1 from pg_database where datname = '$1'")" = 1 ]; }
if ! exists mill; then
	psql_as postgres postgres -c "create database mill owner sa"
	psql_as sa mill <"$HERE/seed.sql"
fi
if ! exists mill78; then
	psql_as postgres postgres -c "create database mill78 owner sa"
	psql_as sa mill78 -c "create table sysinfo (version varchar(10), display_type char(1), report_path varchar(255))" \
		-c "insert into sysinfo values ('7.8', 'S', '')"
fi
echo "database stand-in: 127.0.0.1:$PORT databases mill, mill78 (data $DIR)"
