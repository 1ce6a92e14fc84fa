#!/bin/bash
# Builds the site and the tests, starts the site with start-site.sh, runs the tests against it and
# stops the site again.
set -e
cd "$(dirname "$0")"
dotnet build tests/WebApplication5.Tests.vbproj -nologo -v quiet
./start-site.sh &
site=$!
trap 'kill $site; wait $site' EXIT
for try in $(seq 60); do
    curl -sf -o /dev/null "http://127.0.0.1:${SITE_PORT:-8080}/WebForm1.aspx" && break
    sleep 1
done
dotnet test tests/WebApplication5.Tests.vbproj --no-build -nologo
