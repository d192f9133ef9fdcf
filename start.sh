#!/bin/sh
# Starts the program against the stand-ins: the device on COM1 through a socat pseudo-terminal
# pair, as version, mode and kind say (./start.sh 303; ./start.sh 301 1 for a device in its
# loader), and the Modbus/TCP-CAN gateway on 127.0.0.1 port 502. It runs in run/.
set -e
cd "$(dirname "$0")"
dotnet build stubs/Stubs.vbproj
dotnet build src/EtherCanConfig.vbproj
gcc -shared -fPIC -o stubs/modemlines.so stubs/modemlines.c -ldl
mkdir -p run
cd run
socat pty,link=COM1,raw,echo=0 pty,link=DEVICE,raw,echo=0 &
LINE=$!
sleep 1
mono ../stubs/bin/Debug/net48/Stubs.exe device DEVICE "$@" &
DEVICE=$!
mono ../stubs/bin/Debug/net48/Stubs.exe modbus &
GATEWAY=$!
LD_PRELOAD="$PWD/../stubs/modemlines.so" MONO_IOMAP=all mono ../src/bin/Debug/net48/EtherCanConfig.exe || true
kill $DEVICE $GATEWAY $LINE 2>/dev/null || true
