#!/usr/bin/env bash
# Starts the programme: the SQL Server stand-in (stubs/SqlServer, port 14330, database data/fb.db,
# made from database/schema.sql and seed.sql when none exists), then FBManagement's main window
# (under xvfb-run when there is no display).
set -euo pipefail
cd "$(dirname "$0")"
export LANG=en_AU.UTF-8 MONO_IOMAP=all
bin=FBManagement/bin/Debug/net48
[ -f "$bin/FBManagement.exe" ] || dotnet build Enterprise.slnx -nologo -v q
if ! (exec 3<>/dev/tcp/127.0.0.1/14330) 2>/dev/null; then
  mkdir -p data
  sql=""; [ -f data/fb.db ] || sql="database/schema.sql database/seed.sql"
  mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe 14330 data/fb.db $sql &
  for i in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/14330) 2>/dev/null && break; sleep 0.2; done
fi
if [ -n "${DISPLAY:-}" ]; then mono "$bin/FBManagement.exe" "$@"; else xvfb-run -a mono "$bin/FBManagement.exe" "$@"; fi
