#!/usr/bin/env bash
# Starts the program as its user would, on a virtual serial cable with the device stand-in at the
# other end. It needs a display: here, `xvfb-run -a bash start.sh`. The run folder is run/.
set -eu
cd "$(dirname "$0")"
dotnet build src -v q -nologo
dotnet build stubs/Device -v q -nologo
gcc -shared -fPIC -o stubs/ptyioctl.so stubs/ptyioctl.c -ldl
export LD_PRELOAD=$PWD/stubs/ptyioctl.so MONO_IOMAP=all
mkdir -p "run/C:/wamp/www/SIDP_MELRAVIK/RTU"
cd run
rm -f COM5 DEV
socat pty,raw,echo=0,link=COM5 pty,raw,echo=0,link=DEV &
trap 'kill $(jobs -p) 2>/dev/null' EXIT
while [ ! -e COM5 ] || [ ! -e DEV ]; do sleep 0.1; done
mono ../stubs/Device/bin/Debug/net48/Device.exe DEV 2 43060 230.5 231.25 229.75 49.5 12.5 0.75 &
mono ../src/bin/Debug/net48/WindowsApplication1.exe
