#!/usr/bin/env bash
# Starts the programme: FBManagement's main window (under xvfb-run when there is no display).
set -euo pipefail
cd "$(dirname "$0")"
export LANG=en_AU.UTF-8 MONO_IOMAP=all
bin=002_FBManagement/src/bin/Debug/net48
[ -f "$bin/FBManagement.exe" ] || dotnet build Enterprise.slnx -nologo -v q
if [ -n "${DISPLAY:-}" ]; then mono "$bin/FBManagement.exe" "$@"; else xvfb-run -a mono "$bin/FBManagement.exe" "$@"; fi
