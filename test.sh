#!/usr/bin/env bash
# Builds and runs the tests against the page as served, over HTTP and in headless Chromium: starts
# run.sh on a database recreated from src/App_Data/Vitals.sql (so the database "vitals" is reset to
# its seed rows), runs the tests, then stops the server by its PID. PORT (8080 unless set) is its port.
set -euo pipefail
cd "$(dirname "$0")"
export PORT=${PORT:-8080} VITALS_URL="http://127.0.0.1:${PORT:-8080}/"
if ! command -v chromedriver >/dev/null; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq chromium chromium-driver >/dev/null
fi
mkdir -p .run
./run.sh --fresh >.run/test-server.log 2>&1 &
server=$!
trap 'kill $server 2>/dev/null; wait $server 2>/dev/null || true' EXIT
dotnet build tests -nologo -v q
until curl -sf -o /dev/null "${VITALS_URL}NS/Vitals.aspx?IpNo=IP0001"; do
    kill -0 $server 2>/dev/null || { cat .run/test-server.log; exit 1; }
    sleep 1
done
dotnet test tests --no-build -nologo
