#!/usr/bin/env bash
# Builds the tests and runs them under Mono on a virtual display, with the settings kept in a
# temporary folder away from the user's own.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/Codesi.Tests.vbproj
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
export XDG_DATA_HOME=$(mktemp -d)
xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" \
    tests/bin/Debug/net48/Codesi.Tests.dll -parallel none
