#!/usr/bin/env bash
# Installs what the site needs, serves it on loopback and runs the tests against it.
set -e
cd "$(dirname "$0")"
for tool in mono nginx fastcgi-mono-server4 x86_64-w64-mingw32-windres cpp; do
    command -v $tool > /dev/null || missing=1
done
if [ -n "$missing" ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y mono-devel nginx mono-fastcgi-server4 binutils-mingw-w64-x86-64 cpp
fi
./start.sh &
trap "kill $!" EXIT
for i in $(seq 60); do
    curl -sf -o /dev/null -d UserName=x -d UserRealName=x http://127.0.0.1:8080/SignIn.axd && break
    sleep 1
done
dotnet test tests/Tests.vbproj
