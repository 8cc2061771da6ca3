#!/usr/bin/env bash
# Builds the program, its stand-ins and the tests, then runs the tests under a display.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Tests.vbproj -c Release -v q -nologo
cd bin/Release/net48
rm -rf "${TMPDIR:-/tmp}/winteqc-tests"
export MONO_IOMAP=all LANG=C LC_ALL=C
xvfb-run -a -s "-screen 0 1400x1000x24" mono xunit.console.exe Tests.dll -noappdomain -parallel none "$@"
