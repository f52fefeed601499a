#!/usr/bin/env bash
# Builds the page and the tests, then runs every test under Mono with xunit's console runner.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/tests.vbproj -nologo -v q
# The runner runs beside the tests, in their one AppDomain, with their settings as its own: Mono can hang
# for good when the runner unloads a separate test AppDomain while one of its timers is live.
cp "$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')"xunit.runner.console/2.9.3/tools/net48/* tests/bin/
cp tests/bin/tests.dll.config tests/bin/xunit.console.exe.config
# The runner's summary, also as a plain "N passed, N failed" closing line.
mono tests/bin/xunit.console.exe tests/bin/tests.dll -noappdomain -parallel none "$@" | awk '{ print } / Total: / { gsub(",", ""); for (i = 1; i < NF; i++) { if ($i == "Total:") t = $(i + 1); if ($i == "Errors:") e = $(i + 1); if ($i == "Failed:") f = $(i + 1); if ($i == "Skipped:") s = $(i + 1) } } END { if (t != "") printf "%d passed, %d failed\n", t - e - f - s, e + f }'
