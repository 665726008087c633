#!/usr/bin/env bash
# Builds the site and the tests, starts the site (./start.sh), runs the tests against it with
# xunit's console runner under Mono, then stops the site again.
set -euo pipefail
ROOT=$(cd "$(dirname "$0")" && pwd)
dotnet build "$ROOT/src/App.vbproj" -nologo -v q
dotnet build "$ROOT/tests/Tests.vbproj" -nologo -v q
trap '"$ROOT/start.sh" stop' EXIT
"$ROOT/start.sh"
PACKAGES=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
mono "$PACKAGES/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" "$ROOT/tests/bin/Tests.dll"
