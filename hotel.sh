#!/usr/bin/env bash
# Builds the tree, starts what it runs on (MariaDB with Database/ loaded, the SQL Server
# stand-in on 127.0.0.1:1433), then:
#   ./hotel.sh test          runs the tests; one that hangs 2 minutes is stopped and named
#   ./hotel.sh example JOB   runs the example host on the library job JOB (e.g. login)
#   ./hotel.sh vellarex      starts the program VellaRex
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build HotelSystem.sln -v q -nologo

if ! mariadb -e 'select 1' >/dev/null 2>&1; then service mariadb start >/dev/null; fi
for f in Database/*.sql; do mariadb < "$f"; done
if ! (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null; then
  nohup mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe 1433 > /tmp/SqlServer.log 2>&1 &
  for _ in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null && break; sleep 0.2; done
fi

x() { if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a "$@"; fi; }
case "${1:-test}" in
  test) x dotnet test HotelSystem.sln --no-build -nologo --blame-hang-timeout 2min ;;
  example) shift; x mono Example/bin/Debug/net48/Example.exe "${@:-login}" ;;
  vellarex) x mono VellaRex/bin/Debug/net48/VellaRex.exe ;;
  *) echo "usage: $0 [test | example JOB | vellarex]" >&2; exit 2 ;;
esac
