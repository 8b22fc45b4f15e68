#!/bin/bash
# The start command: builds W2B and the server stand-in, starts the stand-in on 127.0.0.1 and runs
# W2B under Mono against it. Arguments are handed on to W2B (/url, /intv, /hide, ...).
set -e
cd "$(dirname "$0")"
dotnet build src -c Release
dotnet build stubs/W2BServer -c Release
# What Windows always has and a fresh Mono profile lacks: the Run key, the desktop, the pictures folder.
mkdir -p ~/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/run ~/Desktop ~/Pictures
port=${W2B_PORT:-8089}
data=${W2B_SERVER_DATA:-$HOME/.w2bserver}
mkdir -p "$data"
mono stubs/W2BServer/bin/Release/net48/W2BServer.exe $port "$data" > "$data/server.log" 2>&1 &
server=$!
trap 'kill $server' EXIT
sleep 2
MONO_IOMAP=all W2B_SERVER=http://127.0.0.1:$port/ mono src/bin/Release/net48/W2BRecoded.exe "$@"
