#!/usr/bin/env bash
# Builds the program, its stand-ins and the tests, then runs the tests under a display.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Tests.vbproj -c Release -v q -nologo
cd bin/Release/net48
rm -rf "${TMPDIR:-/tmp}/winteqc-tests"
export MONO_IOMAP=all LANG=C LC_ALL=C
# A home of their own: Mono keeps the file dialog's last folder and the settings under it.
export HOME="${TMPDIR:-/tmp}/winteqc-tests/home"
mkdir -p "$HOME"
xvfb-run -a -s "-screen 0 1400x1000x24" mono xunit.console.exe Tests.dll -noappdomain -parallel none "$@"
