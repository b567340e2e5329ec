#!/usr/bin/env bash
# Builds every part, then runs all the tests under Mono on a virtual display.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build SubtitleSuite.sln -nologo -v q
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
cd tests/bin/Debug/net48
# A home of its own: Mono keeps the file dialogs' last folder and the registry there.
# A dialog left unanswered would wait for ever: the run is bounded.
HOME=$(mktemp -d) timeout 1800 xvfb-run -a mono "$runner" Tests.dll -parallel none -noshadow
