#!/bin/sh
# Builds everything and runs all tests under Mono and Xvfb. The tests use a scratch HOME, start the
# stand-in web server themselves on the port of http_proxy, and need the MariaDB of stubs/db.sh.
set -e
cd "$(dirname "$0")/.."
dotnet build Dieselpreisupdater.slnx
home="$PWD/tests/.home"
rm -rf "$home" && mkdir -p "$home"
HOME="$home" MONO_IOMAP=all http_proxy=http://127.0.0.1:8081 MONO_BROWSER_ENGINE=webkit MONO_PATH="$PWD/stubs/mono-webkit/bin/Debug/net48" \
    xvfb-run -a -s "-screen 0 1024x768x24" dotnet test Dieselpreisupdater.slnx --no-build "$@"
