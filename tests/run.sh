#!/bin/bash
# Builds both programs, their stand-ins and their tests, and runs every test (under a display).
set -e
cd "$(dirname "$0")/.."
dotnet build tests/App.Tests/App.Tests.vbproj
dotnet build tests/Mobile.Tests/Mobile.Tests.csproj
# Mono at times hangs unloading a test domain after every test has run: such a run is tried once more.
for try in 1 2; do
  status=0
  MONO_IOMAP=all timeout 300 mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" \
    tests/App.Tests/bin/Debug/net48/App.Tests.dll tests/Mobile.Tests/bin/Debug/net48/Mobile.Tests.dll -noshadow || status=$?
  [ $status = 124 ] || exit $status
done
exit 124
