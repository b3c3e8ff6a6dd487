#!/usr/bin/env bash
# Builds everything and runs all tests: starts the SQL Server stand-in on a free port with a new
# database (and a display for the forms), runs the xunit tests under mono, stops what it started.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build stubs/SqlServer -c Release -o stubs/SqlServer/bin -v q -nologo
dotnet build tests/DraviRix.Tests -v q -nologo
work=$(mktemp -d)
port=$(python3 -c 'import socket; s=socket.socket(); s.bind(("127.0.0.1",0)); print(s.getsockname()[1])')
dotnet stubs/SqlServer/bin/SqlServer.dll "$port" "$work/DraviRix.db" src/Database/DraviRix.sql > "$work/sql.log" 2>&1 &
pids=$!
trap 'kill $pids 2>/dev/null || true' EXIT
for i in $(seq 1 100); do grep -q listening "$work/sql.log" && break; sleep 0.2; done
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :97 -screen 0 1280x1024x24 > /dev/null 2>&1 &
  pids="$pids $!"
  export DISPLAY=:97
fi
export DRAVIRIX_CONNECTION="Data Source=127.0.0.1,$port;Initial Catalog=DraviRix;User ID=sa;Password=sa"
export MONO_IOMAP=all BARTENDER_LOG="$work/BarTender.log"
mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe \
  tests/DraviRix.Tests/bin/Debug/net48/DraviRix.Tests.dll "$@"
