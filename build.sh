#!/usr/bin/env bash
# Builds every project and runs every test (the command .ci/run calls).
# Needs mono, Xvfb, unixODBC, psqlODBC, PostgreSQL and gcc (see README); starts the database
# stand-in and, where no DISPLAY is set, an Xvfb display itself.
set -uo pipefail
cd "$(dirname "$0")"
ROOT=$(pwd)
XUNIT=${XUNIT:-$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe}

fail() { echo "build.sh: $*" >&2; exit 1; }

# The data-source prompt plug-in that unixODBC loads in place of the Windows dialog.
gcc -shared -fPIC -o stubs/odbc/libdsnprompt.so stubs/odbc/dsnprompt.c || fail "prompt plug-in"

PROJECTS=(
	Conv_db/tests/Convdb.Tests.vbproj
	createtables/tests/createtables.Tests.vbproj
	Sage.NA.AT_AU.Util/tests/Sage.NA.AT_AU.Util.Tests.csproj
	Sage.NA.AT_AU.Util/example/Example.csproj
	Sage.NA.AT_AU.Console/src/Sage.NA.AT_AU.Console.csproj
	Sage.NA.AT_AU.Console/tests/Sage.NA.AT_AU.Console.Tests.csproj
)
for p in "${PROJECTS[@]}"; do
	dotnet build "$p" -nologo -v q -clp:ErrorsOnly || fail "build of $p"
done

# Services the tests use: the database stand-in and a display for the Windows Forms programs.
bash stubs/odbc/start-db.sh || fail "database stand-in"
. stubs/odbc/env.sh
if [ -z "${DISPLAY:-}" ]; then
	Xvfb :97 -screen 0 1280x1024x24 -nolisten tcp >/dev/null 2>&1 &
	XVFB=$!
	trap 'kill $XVFB 2>/dev/null' EXIT
	export DISPLAY=:97
	sleep 1
fi

passed=0; failed=0
run_tests() { # folder dll
	local out
	out=$(cd "$1" && timeout 1200 mono "$XUNIT" "$2" -parallel none -noshadow 2>&1)
	local rc=$?
	echo "$out"
	local line
	line=$(echo "$out" | grep -E "^\s+\S+\s+Total: [0-9]+" | tail -1)
	if [ -z "$line" ]; then
		failed=$((failed + 1)); echo "build.sh: $2 ran no test summary (exit $rc)" >&2; return
	fi
	local total fails errors skipped
	total=$(echo "$line" | sed -E 's/.*Total: ([0-9]+).*/\1/')
	fails=$(echo "$line" | sed -E 's/.*Failed: ([0-9]+).*/\1/')
	errors=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
	skipped=$(echo "$line" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
	passed=$((passed + total - fails - errors - skipped))
	failed=$((failed + fails + errors))
	[ $rc -eq 0 ] || [ $((fails + errors)) -gt 0 ] || failed=$((failed + 1))
}

# Each database program's tests start from the seed database.
bash stubs/odbc/start-db.sh --reset >/dev/null || fail "database reset"
run_tests Conv_db/tests/bin/Debug Convdb.Tests.dll
bash stubs/odbc/start-db.sh --reset >/dev/null || fail "database reset"
run_tests createtables/tests/bin/Debug createtables.Tests.dll
run_tests Sage.NA.AT_AU.Util/tests/bin/Debug Sage.NA.AT_AU.Util.Tests.dll
run_tests Sage.NA.AT_AU.Console/tests/bin/Debug Sage.NA.AT_AU.Console.Tests.dll

# The update example runs the library's jobs end to end against the stand-ins.
if (cd Sage.NA.AT_AU.Util/example/bin/Debug && timeout 600 mono SAU.Example.exe) | tee /tmp/sau-example.out | grep -q "^EXAMPLE OK"; then
	passed=$((passed + 1))
else
	failed=$((failed + 1)); cat /tmp/sau-example.out
fi

echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
