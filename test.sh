#!/usr/bin/env bash
# Builds the page and the tests, then runs every test under Mono with xunit's console runner.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/tests.vbproj -nologo -v q
runner=$(find "$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3" -path '*net472/xunit.console.exe' | head -1)
mono "$runner" tests/bin/tests.dll -parallel none "$@"
