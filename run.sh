#!/usr/bin/env bash
# Builds the program and its stand-ins and starts it under Mono, with the SQL Server stand-in on 127.0.0.1.
set -euo pipefail
cd "$(dirname "$0")"
bash .ci/install
dotnet build src/App.vbproj -v q -clp:ErrorsOnly

dotnet build stubs/SqlServer/SqlServer.vbproj -v q -clp:ErrorsOnly

# The SQL Server stand-in runs on the .NET SDK, never under Mono. Its databases are SQLite files in
# $QUOTES_DATA; on first start it creates the program's database from src/SQL Scripts. It serves
# 127.0.0.1:1433 (and any named instance (local)\NAME over SQL Browser on UDP 1434) and ends with this script.
data="${QUOTES_DATA:-$HOME/.local/share/quotes-sqlserver}"
mkdir -p "$data"
server=stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll
database=$(sed -n 's/^CREATE DATABASE \[\(.*\)\]\r\?$/\1/p' "src/SQL Scripts/1 Create Database.sql")
dotnet "$server" --data "$data" --create-db "$database" --scripts "src/SQL Scripts"
dotnet "$server" --data "$data" --port 1433 --parent-pid $$ &
trap 'kill $! 2>/dev/null || true' EXIT

cd src/bin/Debug/net48
# The program saves attachments to C:\ (g_strSavePath); under Mono that path is the folder C: here,
# the stand-in of the drive.
mkdir -p C:
status=0
if [ -n "${DISPLAY:-}" ]; then
  MONO_IOMAP=all mono App.exe "$@" || status=$?
else
  MONO_IOMAP=all xvfb-run -a mono App.exe "$@" || status=$?
fi
exit $status
