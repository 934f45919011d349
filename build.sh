#!/usr/bin/env bash
# Builds both parts and the tests, then runs the tests under Mono.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build 002_Phase2/src/Phase2.csproj
for t in 001_SanFitCalculations/tests/SanFitCalculations.Tests/SanFitCalculations.Tests.vbproj 002_Phase2/tests/Phase2.Tests/Phase2.Tests.csproj; do
  if [ -f "$t" ]; then
    dotnet build "$t"
    MONO_IOMAP=all mono "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" "$(dirname "$t")/bin/Debug/net48/$(basename "${t%.*}").dll"
  fi
done
