#!/usr/bin/env bash
# Builds everything and runs all tests under Xvfb, with their own HOME (so Mono's registry starts
# empty), the ElriRel server stand-in on loopback and the purchase address's opener (opener.sh).
# Its last line is "N passed, N failed".
set -eu
cd "$(dirname "$0")/.."
dotnet build Suite.slnx -nologo -v quiet
. ./opener.sh
runner=${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe
export HOME=$(mktemp -d) MONO_IOMAP=all MONO_BROWSER_ENGINE=webkit
export MONO_PATH=$PWD/stubs/mono-webkit/bin/Debug/net48 ELRIREL_RECORD=$HOME/problems.txt
port=${ELRIREL_PORT:-8642}
export http_proxy=http://127.0.0.1:$port
if (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null; then echo "port $port is in use: set ELRIREL_PORT" >&2; exit 1; fi
mono stubs/elrirel-server/bin/Debug/net48/elrirel-server.exe "$port" "$ELRIREL_RECORD" &
server=$!
trap 'kill $server' EXIT
until (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null; do sleep 0.2; done
status=0
timeout 1800 xvfb-run -a mono "$runner" tests/bin/Debug/net48/Tests.dll ${XUNIT_ARGS:-} -noappdomain -xml "$HOME/results.xml" || status=$?
sed -n 's/.*<assembly [^>]* passed="\([0-9]*\)" failed="\([0-9]*\)".*/\1 passed, \2 failed/p' "$HOME/results.xml"
exit $status
