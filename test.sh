#!/usr/bin/env bash
# Builds everything and runs all tests (under Xvfb, en-AU culture) against a SQL Server stand-in
# of their own: a free port, a fresh database from database/schema.sql and seed.sql.
set -euo pipefail
cd "$(dirname "$0")"
export LANG=en_AU.UTF-8 MONO_IOMAP=all
dotnet build Enterprise.slnx -nologo -v q
port=$(python3 -c 'import socket; s=socket.socket(); s.bind(("127.0.0.1", 0)); print(s.getsockname()[1])')
db=$(mktemp -u /tmp/fbtest.XXXXXX.db)
mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe "$port" "$db" database/schema.sql database/seed.sql &
server=$!
trap 'kill $server 2>/dev/null; rm -f "$db"' EXIT
sed -i "s/127\.0\.0\.1,[0-9]*/127.0.0.1,$port/" tests/bin/Debug/net48/Tests.dll.config
for i in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null && break; sleep 0.2; done
timeout 1500 xvfb-run -a -s "-screen 0 1280x1024x24" mono --debug "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/bin/Debug/net48/Tests.dll -parallel none -noshadow "$@"
