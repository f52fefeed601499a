#!/usr/bin/env bash
# Builds the page and the tests, then runs every test under Mono with xunit's console runner.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/tests.vbproj -nologo -v q
runner=$(find "$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3" -path '*net472/xunit.console.exe' | head -1)
# The runner's summary, also as a plain "N passed, N failed" closing line.
mono "$runner" tests/bin/tests.dll -parallel none "$@" | awk '{ print } / Total: / { gsub(",", ""); for (i = 1; i < NF; i++) { if ($i == "Total:") t = $(i + 1); if ($i == "Errors:") e = $(i + 1); if ($i == "Failed:") f = $(i + 1); if ($i == "Skipped:") s = $(i + 1) } } END { if (t != "") printf "%d passed, %d failed\n", t - e - f - s, e + f }'
