#!/bin/bash
# Builds and starts the site as start.sh does, runs the tests in tests/ against it, and stops what it started.
set -e
cd "$(dirname "$0")"
bash start.sh
trap 'bash start.sh stop' EXIT
dotnet test tests/PageTests.vbproj -nologo
