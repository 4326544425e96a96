#!/usr/bin/env bash
# Builds the program and runs its tests: the SQL Server stand-in on a database of the tests' own,
# made anew from db/schema.sql, and, when no X display is set, Xvfb with a window manager that
# activates the screens as Windows does.
set -e
cd "$(dirname "$0")/.."
bash stubs/start-sqlserver.sh produzione_test 1433 --fresh
if [ -z "$DISPLAY" ]; then
    Xvfb :97 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    xvfb=$!
    trap 'kill $xvfb' EXIT
    export DISPLAY=:97
    sleep 1
    matchbox-window-manager -use_titlebar no -kbdconfig /dev/null >/dev/null 2>&1 &
fi
dotnet test tests/Tests.vbproj
