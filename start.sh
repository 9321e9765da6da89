#!/usr/bin/env bash
# Starts the program with what it needs: the ORCA database stand-in (PostgreSQL on 127.0.0.1:5433),
# the ORCA API stand-in (127.0.0.1:8000, user ormaster, password ormaster; the requests it accepts
# are appended to /tmp/orca-api-received.xml), Xvfb when there is no display, MONO_IOMAP=all.
set -e
cd "$(dirname "$0")"
dotnet build src/ORCATeikiSyohoCopy.vbproj -nologo -v q
dotnet build stubs/OrcaApiStub/OrcaApiStub.vbproj -nologo -v q
bash stubs/orca_db.sh 5433
mono stubs/OrcaApiStub/bin/Debug/net48/OrcaApiStub.exe 8000 ormaster ormaster /tmp/orca-api-received.xml > /dev/null &
pids=$!
trap 'kill $pids' EXIT
if [ -z "$DISPLAY" ]; then
  Xvfb :98 -screen 0 1600x1300x24 -nolisten tcp > /dev/null 2>&1 &
  pids="$pids $!"
  export DISPLAY=:98
  sleep 1
fi
cd src/bin/Debug/net48
# Before the first start, the program's settings are pointed at the stand-ins on this machine.
[ -f ORCATeikiSyohoCopy.ini ] || printf '%s\r\n' '[ORCA]' 'IPAddress=127.0.0.1' 'Port=5433' 'DBName=orca' 'User=orca' \
  'Password=' 'KanjyaKeta=5' '[Option]' 'API_HOST=127.0.0.1' 'API_PORT=8000' 'API_USER=ormaster' 'API_PASSWD=ormaster' \
  'Interval=1' > ORCATeikiSyohoCopy.ini
MONO_IOMAP=all LANG=ja_JP.UTF-8 mono ORCATeikiSyohoCopy.exe
