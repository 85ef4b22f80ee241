#!/usr/bin/env bash
# Builds Toolbox and ShowArgs with their tests, then runs both test assemblies under mono on a
# virtual display (dotnet test can't run net48 tests here).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build 001_Toolbox/tests
dotnet build 002_ConsoleApplication1/tests
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
export MONO_IOMAP=all
xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  001_Toolbox/tests/bin/Debug/net48/Toolbox.Tests.dll \
  002_ConsoleApplication1/tests/bin/Debug/net48/ConsoleApplication1.Tests.dll \
  -noappdomain -parallel none
