#!/usr/bin/env bash
# Starts the program as its user would, on a virtual serial cable (COM5 here,
# DEV at the other end). It needs a display: here, `xvfb-run -a bash start.sh`. The run folder is run/.
set -eu
cd "$(dirname "$0")"
dotnet build src -v q -nologo
gcc -shared -fPIC -o stubs/ptyioctl.so stubs/ptyioctl.c -ldl
export LD_PRELOAD=$PWD/stubs/ptyioctl.so MONO_IOMAP=all
mkdir -p run && cd run
rm -f COM5 DEV
socat pty,raw,echo=0,link=COM5 pty,raw,echo=0,link=DEV &
trap 'kill $(jobs -p) 2>/dev/null' EXIT
while [ ! -e COM5 ] || [ ! -e DEV ]; do sleep 0.1; done
mono ../src/bin/Debug/net48/WindowsApplication1.exe
