#!/usr/bin/env bash
# The README's test command: builds the suite, starts the SQL Server stand-in, runs the tests under Mono and Xvfb.
# The last line printed is "N passed, N failed"; the exit code is non-zero on any failure.
set -eo pipefail
cd "$(dirname "$0")/.."
dotnet build ETR.slnx -nologo -v q -clp:ErrorsOnly
export MONO_IOMAP=all HOME="${HOME:-/root}"
[ -n "${ETR_SQLSERVER_DIR:-}" ] || { export ETR_SQLSERVER_DIR="$(mktemp -d)"; tmpdir=$ETR_SQLSERVER_DIR; }
trap '[ -z "${tmpdir:-}" ] || rm -rf "$tmpdir"' EXIT
if [ -f bin/Debug/SqlServerStandIn.exe ]; then
    mono bin/Debug/SqlServerStandIn.exe & server=$!
    trap 'kill $server 2>/dev/null || true; wait $server 2>/dev/null || true; [ -z "${tmpdir:-}" ] || rm -rf "$tmpdir"' EXIT
    sleep 2
fi
# -noreset: Xvfb would otherwise reset as each test process closes its connection, and the next one could find no display.
xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" mono bin/Debug/ETRTests.exe "$@"
