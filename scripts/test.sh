#!/usr/bin/env bash
# Starts what the tests use (PostgreSQL with the schema, and the site as scripts/start.sh does),
# then runs the tests.
set -euo pipefail
cd "$(dirname "$0")/.."
scripts/start.sh >/dev/null
export MONO_IOMAP=all
dotnet test tests/Tests.vbproj -nologo 2>&1 | tee .run/test.log
sed -n 's/.*Failed: *\([0-9]*\), Passed: *\([0-9]*\).*/\2 passed, \1 failed/p' .run/test.log
