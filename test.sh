#!/bin/bash
# Builds the site, serves it on a fresh database, runs the tests against it and stops it.
# A database already in src/App_Data is kept aside meanwhile and put back after.
set -e
cd "$(dirname "$0")"
db=src/App_Data/Hotels.db
[ ! -f $db ] || mv $db $db.kept
setsid ./start.sh > /tmp/ellevel-start.log 2>&1 &
site=$!
trap 'kill -- -$site; rm -f $db; [ ! -f $db.kept ] || mv $db.kept $db' EXIT
until curl -sf http://127.0.0.1:8080/ > /dev/null; do
    kill -0 $site || { cat /tmp/ellevel-start.log; exit 1; }
    sleep 1
done
dotnet test tests/ElleVel.Tests.vbproj
