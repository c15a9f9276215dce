#!/bin/sh
# Starts the stand-ins (stubs/db.sh, stubs/StubServer on the port that http_proxy names), runs the
# command given (the program), then stops the web server again.
set -e
here=$(cd "$(dirname "$0")" && pwd)
port=${http_proxy##*:}; port=${port%/}
"$here/db.sh"
mono "$here/StubServer/bin/Debug/net48/StubServer.exe" "${port:-8080}" "$here/www" &
server=$!
trap 'kill $server 2>/dev/null' EXIT INT TERM
sleep 1
mkdir -p "$HOME"
"$@"
