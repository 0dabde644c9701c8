#!/usr/bin/env bash
# Builds the program, the stand-in plug-in and the tests, then runs the tests under Mono and Xvfb.
# The tests get an AppData folder of their own (XDG_CONFIG_HOME) and run from the test output
# folder, which also holds the plugins folder.
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build stubs/PlugIn/StandInPlugIn.vbproj
dotnet build tests/TORTERIO.Tests/TORTERIO.Tests.vbproj
out=tests/TORTERIO.Tests/bin/Debug
cp ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/* "$out/"
rm -rf "$out/plugins" && cp -r src/bin/Debug/plugins "$out/plugins"
export XDG_CONFIG_HOME=$(mktemp -d)
# My.Settings (user.config) goes to XDG_DATA_HOME under Mono: keep it per run as well.
export XDG_DATA_HOME=$XDG_CONFIG_HOME
# Mono's file dialogs open in the desktop folder and refuse to save where it is missing.
mkdir "$XDG_CONFIG_HOME/Desktop"
echo "XDG_DESKTOP_DIR=\"$XDG_CONFIG_HOME/Desktop\"" > "$XDG_CONFIG_HOME/user-dirs.dirs"
timeout 1800 xvfb-run -a mono --debug "$out/xunit.console.exe" "$out/TORTERIO.Tests.dll" -noshadow -parallel none "$@"
