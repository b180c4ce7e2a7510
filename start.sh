#!/usr/bin/env bash
# Starts one program under Mono with what it needs from stubs/:
#   bash start.sh conv2013 [/D2] [/X]    the 7.9-to-2013 upgrade program (001)
#   bash start.sh createtables           the table-creation program (002)
#   bash start.sh example                the update example (003/004/006 with their stand-ins)
# The database programs get the PostgreSQL stand-in and, where no DISPLAY is set, an Xvfb display (:98).
# DSNPROMPT_DSN picks the data source the connect prompt answers with (mill = SQL Server login sa,
# millora = Oracle login MILLORA).
set -euo pipefail
cd "$(dirname "$0")"
program=${1:-}; shift || true
case "$program" in
	conv2013) project=Conv_db/src/Convdb.vbproj; dir=Conv_db/src/bin/Debug; exe=conv2013.exe ;;
	createtables) project=createtables/src/createtables.vbproj; dir=createtables/src/bin/Debug; exe=createtables.exe ;;
	example) project=Sage.NA.AT_AU.Util/example/Example.csproj; dir=Sage.NA.AT_AU.Util/example/bin/Debug; exe=SAU.Example.exe ;;
	*) echo "usage: bash start.sh conv2013|createtables|example [switches]" >&2; exit 2 ;;
esac
dotnet build "$project" -nologo -v q -clp:ErrorsOnly
if [ "$program" != example ]; then
	gcc -shared -fPIC -o stubs/odbc/libdsnprompt.so stubs/odbc/dsnprompt.c
	bash stubs/odbc/start-db.sh
	. stubs/odbc/env.sh
	if [ -z "${DISPLAY:-}" ]; then
		Xvfb :98 -screen 0 1280x1024x24 -nolisten tcp >/dev/null 2>&1 &
		export DISPLAY=:98
		sleep 1
	fi
fi
cd "$dir"
MONO_IOMAP=all exec mono "$exe" "$@"
