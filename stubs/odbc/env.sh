# Source this (bash) to point unixODBC at the database stand-in and its data-source prompt:
#   . stubs/odbc/env.sh            (DSNPROMPT_DSN=millora beforehand for the Oracle choice)
# Build the prompt plug-in first: gcc -shared -fPIC -o stubs/odbc/libdsnprompt.so stubs/odbc/dsnprompt.c
STUB_ODBC=$(cd "$(dirname "${BASH_SOURCE[0]:-$0}")" && pwd)
export ODBCSYSINI="$STUB_ODBC"
export ODBCINI="$STUB_ODBC/odbc.ini"
export ODBCINSTUI=dsnprompt
export DSNPROMPT_DSN="${DSNPROMPT_DSN:-mill}"
export LD_LIBRARY_PATH="$STUB_ODBC${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
export MONO_IOMAP=all
