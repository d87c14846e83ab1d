#!/usr/bin/env bash
# Starts the program with its arguments (e.g. ./start.sh absolute 7), after starting the SQL Server
# stand-in on 127.0.0.1:14330 unless something already listens there. The database file
# 001_alrorio/db/AlroRio.db is made from AlroRio.sql on first start and kept.
set -euo pipefail
root="$(cd "$(dirname "$0")" && pwd)"
dotnet build "$root/alrorio.slnx" -nologo -v q >/dev/null
if ! (exec 3<>/dev/tcp/127.0.0.1/14330) 2>/dev/null; then
  dotnet "$root/stubs/SqlServerStandIn/bin/Debug/net10.0/SqlServerStandIn.dll" --port 14330 \
    --db "$root/001_alrorio/db/AlroRio.db" --schema "$root/001_alrorio/db/AlroRio.sql" > "$root/001_alrorio/db/server.log" 2>&1 &
  until grep -q listening "$root/001_alrorio/db/server.log"; do sleep 0.2; done
fi
cd "$root/001_alrorio/src/bin/Debug/net48"
exec mono alrorio.exe "$@"
