#!/usr/bin/env bash
# Starts the program on $DISPLAY (Xvfb :99 when none is set) with what it needs: the PDF printer and
# the SQL Server stand-in on 127.0.0.1:1433 over src/bin/mzsf.db, the login and database of SysDB.sys.
set -e
cd "$(dirname "$0")"
bash .ci/setup
dotnet build src/part.vbproj -v q -nologo
dotnet build stubs/sqlserver/sqlserver.vbproj -v q -nologo
if [ -z "${DISPLAY:-}" ]; then
  export DISPLAY=:99
  pgrep -x Xvfb >/dev/null || { Xvfb :99 -screen 0 1024x768x24 & sleep 1; }
fi
mono stubs/sqlserver/bin/Debug/net48/sqlserver.exe src/bin/mzsf.db src/schema.sql sa mzsf2026 mzsf &
server=$!
trap 'kill $server' EXIT
sleep 1
cd src/bin/Debug/net48
mono part.exe
