#!/usr/bin/env bash
# Starts what start.sh starts, runs the tests against the served page, stops it all again and
# returns the tests' result.
cd "$(dirname "$0")"
./start.sh || exit 1
dotnet test tests
rc=$?
./start.sh stop
exit $rc
