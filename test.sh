#!/usr/bin/env bash
# Starts the site as start.sh does, runs the tests against it, then stops it.
cd "$(dirname "$0")"
./start.sh || exit 1
dotnet test tests -nologo
rc=$?
kill $(cat run/mono.pid run/nginx.pid)
exit $rc
