#!/usr/bin/env bash
# Runs the tests against the site started by start.sh with the tests' rows, then stops it.
set -e
cd "$(dirname "$0")/.."
mkdir -p .run
./start.sh tests/filas.sql > .run/sitio.log 2>&1 &
trap "kill $!; wait" EXIT
for i in $(seq 180); do curl -so /dev/null http://127.0.0.1:8080/login.aspx && break; sleep 1; done
dotnet test tests
