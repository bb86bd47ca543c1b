#!/usr/bin/env bash
# Builds the stand-in driver (stubs/), both parts and the tests (Debug, so that Form1's Debug.Print
# output is kept), then runs the tests under Mono and Xvfb.
set -e
cd "$(dirname "$0")"
gcc -shared -fPIC -o stubs/libCT-NFCk.so stubs/CT-NFCk.c
dotnet build tests/CTNFCmTests.vbproj
LD_LIBRARY_PATH="$PWD/stubs" xvfb-run -a mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/net48/CTNFCmTests.dll
