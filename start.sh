#!/usr/bin/env bash
# Builds the site and serves it on http://127.0.0.1:8080/ until it is stopped.
set -e
cd "$(dirname "$0")"
dotnet build src/App.vbproj
run=$(mktemp -d)
trap 'kill $(jobs -p) 2>/dev/null; wait; rm -rf "$run"' EXIT
trap exit INT TERM
nginx -e "$run/error.log" -p "$run/" -c "$PWD/nginx.conf" &
fastcgi-mono-server4 /applications=/:"$PWD/site" /socket=tcp:127.0.0.1:9000 &
wait -n
