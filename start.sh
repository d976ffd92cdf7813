#!/usr/bin/env bash
# Starts NoBrainerNet as its user would on this machine (after ./run-tests.sh or a build into bin/):
# the TelneTia stand-in on 127.0.0.1:${TELNETIA_PORT:-8090}, keeping what it receives in
# ${TELNETIA_FOLDER:-run/telnetia}; NoBrainerNet.exe.config pointed at it; the browser stand-in
# (stubs/browser) first on PATH, recording each address in ${NOBRAINER_BROWSER_LOG:-run/browser.log}.
# Needs a display (DISPLAY, e.g. Xvfb). The stand-in stops when the program ends.
cd "$(dirname "$0")"
top=$(pwd)
port=${TELNETIA_PORT:-8090}
folder=${TELNETIA_FOLDER:-$top/run/telnetia}
export NOBRAINER_BROWSER_LOG=${NOBRAINER_BROWSER_LOG:-$top/run/browser.log}
mkdir -p "$folder" "$(dirname "$NOBRAINER_BROWSER_LOG")"
export PATH="$top/stubs/browser:$PATH" MONO_IOMAP=all
sed -i "s#key=\"g_telnetia\" value=\"[^\"]*\"#key=\"g_telnetia\" value=\"http://127.0.0.1:$port\"#; s#key=\"g_solmefen\" value=\"[^\"]*\"#key=\"g_solmefen\" value=\"http://127.0.0.1:$port\"#" bin/NoBrainerNet.exe.config
mono bin/TelneTia.exe "$port" "$folder" &
server=$!
trap 'kill $server' EXIT
cd bin && mono NoBrainerNet.exe
