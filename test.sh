#!/usr/bin/env bash
# Builds, lays a fresh site with fresh data in .run/testsite, starts it on TEST_PORT (default
# 18080), runs tests/Site.Tests against it, stops it, and ends with "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")"
export PORT=${TEST_PORT:-18080}
export SITE_DIR=.run/testsite-$PORT
rm -rf "$SITE_DIR"
./build.sh || exit 1
./start.sh
trap './start.sh stop' EXIT
for _ in $(seq 60); do curl -s -o /dev/null "http://127.0.0.1:$PORT/NeatUpload/Error413.aspx" && break; sleep 1; done
LOG=".run/$PORT/test.log"
SITE_URL="http://127.0.0.1:$PORT/" dotnet test tests/Site.Tests -nologo 2>&1 | tee "$LOG"
code=${PIPESTATUS[0]}
passed=$(grep -oE 'Passed: +[0-9]+' "$LOG" | tail -1 | grep -oE '[0-9]+')
failed=$(grep -oE 'Failed: +[0-9]+' "$LOG" | tail -1 | grep -oE '[0-9]+')
echo "${passed:-0} passed, ${failed:-0} failed"
exit "$code"
