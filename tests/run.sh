#!/usr/bin/env bash
# Builds the program and its tests and runs the tests (needs a display: run under xvfb-run).
set -e
cd "$(dirname "$0")"
dotnet build LP2546.Tests.vbproj -c Release -v q -nologo
cd bin/Release/net48
MONO_IOMAP=all mono xunit.console.exe LP2546.Tests.dll -parallel none "$@"
