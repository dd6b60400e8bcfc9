#!/usr/bin/env bash
# Starts the program on Linux: builds it, starts the board stand-in on a port link (default
# /dev/ttyUSB0) and the MES stand-in on 127.0.0.1, then the program under Mono through the launcher,
# and stops the stand-ins when the window closes. Run as root (the link lives in /dev).
set -e
cd "$(dirname "$0")"
dotnet build stubs/Stubs.vbproj -nologo -v q
out=stubs/bin/Debug/net48
. stubs/mono-env.sh
link=${1:-/dev/ttyUSB0}
mono "$out/Stubs.exe" board "$link" "$out/board.txt" & board=$!
mono "$out/Stubs.exe" mes 1433 "$out/mes.txt" & mes=$!
trap 'kill $board $mes 2>/dev/null; rm -f "$link"' EXIT
export MES_SERVER=127.0.0.1
sleep 2
mono "$out/Stubs.exe"
