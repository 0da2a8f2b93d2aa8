#!/usr/bin/env bash
# Builds everything and runs all tests (under Xvfb, en-AU culture).
set -euo pipefail
cd "$(dirname "$0")"
export LANG=en_AU.UTF-8 MONO_IOMAP=all
dotnet build Enterprise.slnx -nologo -v q
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/bin/Debug/net48/Tests.dll -parallel none -noappdomain
