#!/usr/bin/env bash
# Builds the program, the stand-in plug-in and the tests, then runs the tests under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build stubs/PlugIn/StandInPlugIn.vbproj
dotnet build tests/TORTERIO.Tests/TORTERIO.Tests.vbproj
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
xvfb-run -a mono --debug "$runner" tests/TORTERIO.Tests/bin/Debug/TORTERIO.Tests.dll -noshadow -parallel none
