#!/bin/sh
# Builds essaiTrend and its tests, and runs the tests under Mono in Xvfb.
set -e
cd "$(dirname "$0")"
./setup.sh mono-devel libmono-system-windows-forms4.0-cil libgdiplus xvfb xauth
dotnet build tests
xvfb-run -a mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/net48/essaiTrend.Tests.dll
