#!/usr/bin/env bash
# Builds the program, the device stand-in and the tests, then runs the tests under Mono and Xvfb.
set -eu
cd "$(dirname "$0")/.."
gcc -shared -fPIC -o stubs/ptyioctl.so stubs/ptyioctl.c -ldl
preload=$PWD/stubs/ptyioctl.so
dotnet build tests -v q -nologo
cd tests/bin/Debug/net48
timeout 600 xvfb-run -a env LD_PRELOAD="$preload" MONO_IOMAP=all \
  mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" Tests.dll -parallel none
