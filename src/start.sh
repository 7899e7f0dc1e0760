#!/usr/bin/env bash
# Starts H2502MT as a user runs it: the database (loaded with the sample data when it is not there
# yet), the printer stand-in, then the program on $DISPLAY.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
port=${H2502MT_PGPORT:-55432}
PGPASSWORD=h2502mt psql -h 127.0.0.1 -p "$port" -U h2502mt -d h2502mt -c "SELECT 1" >/dev/null 2>&1 || bash "$here/db/start-db.sh"
bash "$here/../stubs/printer/start-cups.sh"
dotnet build "$here/H2502MT.vbproj" -v q -nologo
cd "$here/bin/Debug/net48"
MONO_IOMAP=all exec mono H2502MT.exe "$@"
