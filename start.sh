#!/bin/sh
# Builds the site and serves it at http://127.0.0.1:8080/ until stopped.
set -e
cd "$(dirname "$0")"
dotnet build src/ElleVel.vbproj
[ -f src/App_Data/Hotels.db ] || sqlite3 src/App_Data/Hotels.db < src/App_Data/Hotels.sql
PATH="$PWD/stubs:$PATH" fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9000 &
trap 'kill $!' EXIT
nginx -p "$PWD/" -c nginx.conf
