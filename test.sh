#!/bin/sh
# Builds the program, the stand-ins and the tests, and runs every test under Xvfb.
set -e
cd "$(dirname "$0")"
gcc -shared -fPIC -o stubs/modemlines.so stubs/modemlines.c -ldl
LD_PRELOAD="$PWD/stubs/modemlines.so" MONO_IOMAP=all xvfb-run -a dotnet test tests/EtherCanConfig.Tests.vbproj "$@"
