#!/usr/bin/env bash
# Starts Date Reminder or Auto Reminder (bash start.sh DateReminder|AutoReminder) after the build,
# with the ElriRel server stand-in on loopback (started if it is not running) as the HTTP proxy,
# the web-browser engine stand-in for Mono's WebBrowser and, for Date Reminder, the purchase
# address's opener (opener.sh).
set -eu
cd "$(dirname "$0")"
port=${ELRIREL_PORT:-8642}
if ! (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null; then
    nohup mono stubs/elrirel-server/bin/Debug/net48/elrirel-server.exe "$port" "${ELRIREL_RECORD:-$HOME/elrirel-problems.txt}" >/dev/null 2>&1 &
    until (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null; do sleep 0.2; done
fi
export MONO_IOMAP=all MONO_BROWSER_ENGINE=webkit MONO_PATH=$PWD/stubs/mono-webkit/bin/Debug/net48 http_proxy=http://127.0.0.1:$port
case $1 in
    DateReminder) . ./opener.sh; exec mono 002_DateReminder/src/bin/Debug/net48/DateReminder.exe ;;
    AutoReminder) exec mono 003_AutoReminder/src/bin/Debug/net48/AutoReminder.exe ;;
esac
