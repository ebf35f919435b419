#!/usr/bin/env bash
# Builds both programs, the stand-ins and the tests, starts the scoreboard stand-in, then runs every
# test under Mono and stops the stand-in.
# The tests open windows: DISPLAY must name an X display (for example Xvfb :99).
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/BlackHoleTests.vbproj -nologo -v quiet
dotnet build stubs/ScoreboardService/ScoreboardService.vbproj -nologo -v quiet
# The upload test talks to the scoreboard stand-in at the address of 001's setting (port 8090).
mono stubs/ScoreboardService/bin/Debug/net48/ScoreboardService.exe 8090 &
scoreboard=$!
trap 'kill $scoreboard' EXIT
for _ in $(seq 50); do (echo > /dev/tcp/127.0.0.1/8090) 2>/dev/null && break; sleep 0.2; done
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
mono "$packages/xunit.runner.console/2.9.3/tools/net452/xunit.console.exe" tests/bin/Debug/net48/BlackHoleTests.dll -noappdomain
