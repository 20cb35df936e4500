#!/usr/bin/env bash
# Builds and starts the site, runs the tests against it, then ends the servers and the build servers.
cd "$(dirname "$0")"
trap './stop.sh; dotnet build-server shutdown > /dev/null' EXIT
./start.sh && dotnet test tests
