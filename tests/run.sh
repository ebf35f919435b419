#!/usr/bin/env bash
# Builds both programs, the stand-ins and the tests, then runs every test under Mono.
# The tests open windows: DISPLAY must name an X display (for example Xvfb :99).
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/BlackHoleTests.vbproj -nologo -v quiet
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
mono "$packages/xunit.runner.console/2.9.3/tools/net452/xunit.console.exe" tests/bin/Debug/net48/BlackHoleTests.dll -noappdomain
