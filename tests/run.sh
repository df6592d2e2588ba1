#!/usr/bin/env bash
# Builds both programs and the tests, then runs the tests headless under Xvfb.
set -e
cd "$(dirname "$0")"
dotnet build Tests.vbproj -nologo -v q
cd bin/Debug/net48
MONO_IOMAP=all xvfb-run -a mono xunit.console.exe Tests.dll -noshadow -parallel none
