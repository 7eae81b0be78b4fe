#!/usr/bin/env bash
# Builds the demo and the tests' host page, serves both on free localhost ports, runs the tests over
# HTTP as a browser does, then stops the server.
set -euo pipefail
top=$(cd "$(dirname "$0")" && pwd)

free_port() {
    local p=$1
    while (echo > /dev/tcp/127.0.0.1/$p) 2>/dev/null; do p=$((p + 1)); done
    echo $p
}
port=$(free_port 8080)
fcgi=$(free_port $((port + 1000)))

dotnet build "$top/tests/Host/Host.vbproj" -nologo -v q
EXTRA_APPLICATIONS="/host:$top/tests/Host" "$top/serve.sh" "$port" "$fcgi" &
server=$!
trap 'kill $server 2>/dev/null; wait $server 2>/dev/null || true' EXIT
for i in $(seq 120); do
    (echo > /dev/tcp/127.0.0.1/$fcgi) 2>/dev/null && (echo > /dev/tcp/127.0.0.1/$port) 2>/dev/null && break
    sleep 1
done

log=$(mktemp)
status=0
ADHOC_URL="http://localhost:$port/" dotnet test "$top/tests/AdHoc.Tests/AdHoc.Tests.vbproj" -nologo "$@" | tee "$log" || status=$?
sed -n 's/.*Failed: *\([0-9]*\), Passed: *\([0-9]*\).*/Tests: \2 passed, \1 failed/p' "$log"
rm -f "$log"
exit $status
