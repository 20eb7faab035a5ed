#!/bin/bash
# Builds the program and its tests, then runs the tests under Mono in a virtual display.
# Arguments go to the xunit console runner (e.g. -class RENNENIA.Tests.StartTests).
set -e
cd "$(dirname "$0")/.."
dotnet build tests/RENNENIA.Tests.vbproj -c Release -nologo -v q
runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
if [ -n "$OBJROOT" ]; then cd "$OBJROOT/RENNENIA.Tests/bin/Release/net48"; else cd tests/bin/Release/net48; fi
home="$(mktemp -d)"
MONO_IOMAP=all HOME="$home" MONO_REGISTRY_PATH="$home/machine" xvfb-run -a mono "$runner" RENNENIA.Tests.exe -noappdomain -parallel none "$@"
