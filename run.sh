#!/usr/bin/env bash
# Builds the program and its stand-ins and starts it under Mono, with the SQL Server stand-in on 127.0.0.1.
set -euo pipefail
cd "$(dirname "$0")"
bash .ci/install
dotnet build src/App.vbproj -v q -clp:ErrorsOnly

# HOOK(sqlserver): start the SQL Server stand-in (stubs/SqlServer) here on the .NET SDK, never under Mono
# (the program's Sub Main ends every other "mono" process), and stop it when the program ends.

cd src/bin/Debug/net48
if [ -n "${DISPLAY:-}" ]; then
  MONO_IOMAP=all mono App.exe "$@"
else
  MONO_IOMAP=all xvfb-run -a mono App.exe "$@"
fi
