#!/usr/bin/env bash
# Builds the board stand-in (stubs/bin/Release/net48/BoardStandIn.exe) and its LD_PRELOAD library
# (stubs/bin/ptymodem.so).
set -e
cd "$(dirname "$0")"
dotnet build BoardStandIn.vbproj -c Release -nologo -v q
mkdir -p bin
gcc -shared -fPIC -o bin/ptymodem.so ptymodem.c -ldl
