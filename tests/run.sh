#!/usr/bin/env bash
# Builds the program and its tests and runs them under Mono, with PostgreSQL holding the ORCA
# database stand-in on 127.0.0.1 (stubs/orca_db.sh) and Xvfb when there is no display.
set -e
cd "$(dirname "$0")/.."
export ORCA_DB_PORT=${ORCA_DB_PORT:-5433} MONO_IOMAP=all LANG=ja_JP.UTF-8
bash stubs/orca_db.sh "$ORCA_DB_PORT"
if [ -z "$DISPLAY" ]; then
  Xvfb :97 -screen 0 1600x1300x24 -nolisten tcp > /dev/null 2>&1 &
  trap "kill $!" EXIT
  export DISPLAY=:97
  sleep 1
fi
dotnet build tests/ORCATeikiSyohoCopy.Tests.vbproj -nologo -v q
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/net48/ORCATeikiSyohoCopy.Tests.dll -noshadow "$@"
