#!/bin/bash
# Builds and starts the service stand-in (stubs/Server) on 127.0.0.1:${MITENEX_PORT:-8080}, then MiteNex
# in the current folder, pointed at it through http_proxy, with stubs/ (the Explorer stand-in) on PATH.
set -e
root="$(cd "$(dirname "$0")" && pwd)"
port="${MITENEX_PORT:-8080}"
for project in src/MiteNex.vbproj stubs/Server/Server.vbproj stubs/Explorer/Explorer.vbproj; do
    dotnet build -nologo -v q "$root/$project"
done
mono "$root/stubs/Server/bin/Debug/net48/Server.exe" "$port" &
server=$!
trap 'kill $server' EXIT
sleep 1
export http_proxy="http://127.0.0.1:$port" MONO_IOMAP=all PATH="$root/stubs:$PATH"
mono "$root/src/bin/Debug/net48/MiteNex.exe"
# Update Loader starts the new program and ends the old one: keep the stand-in while one runs
while pgrep -f "$root/src/bin/Debug/net48/MiteNex.exe" > /dev/null; do sleep 1; done
