#!/bin/bash
# Builds both programs, their stand-ins and their tests, and runs every test (under a display).
set -e
cd "$(dirname "$0")/.."
dotnet build tests/App.Tests/App.Tests.vbproj
dotnet build tests/Mobile.Tests/Mobile.Tests.csproj
MONO_IOMAP=all mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" \
  tests/App.Tests/bin/Debug/net48/App.Tests.dll tests/Mobile.Tests/bin/Debug/net48/Mobile.Tests.dll -noshadow
