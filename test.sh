#!/bin/bash
# Builds everything, then runs the NUnit tests under Mono with the Windows stand-in preloaded, on a
# fresh drive folder (run/test-C). Needs a display (CI runs it under Xvfb). Prints "N passed, N failed".
set -e
cd "$(dirname "$0")"
./build.sh
export WIN32_DRIVE=$PWD/run/test-C
export FTP_ROOT=$PWD/run/test-ftp
rm -rf "$WIN32_DRIVE" "$FTP_ROOT"
source stubs/env.sh
source stubs/servers.sh
# Xvfb resets when its last client leaves, and a fixture starting meanwhile finds no display: one
# idle client holds it for the whole run; the fixtures start once it is connected.
csharp -r:System.Windows.Forms -e 'new System.Windows.Forms.Form(); print("connected"); System.Threading.Thread.Sleep(-1);' > run/idle-client.log 2>&1 &
SERVER_PIDS="$SERVER_PIDS $!"
trap 'kill $SERVER_PIDS 2> /dev/null' EXIT
for i in $(seq 60); do grep -q connected run/idle-client.log && break; sleep 1; done
console=${NUGET_PACKAGES:-$HOME/.nuget/packages}/nunit.consolerunner/3.22.0/tools/nunit3-console.exe
rm -f run/TestResult*.xml
# Each fixture runs in its own Mono process, as each starts the program once; arguments given to
# this script (e.g. --where) make one run instead.
status=0
run() {
    LD_PRELOAD=$WIN32_PRELOAD timeout 300 mono "$console" tests/bin/Debug/Tests.dll --inprocess --domain=Single \
        --workers=0 --noheader --result="run/TestResult-$1.xml" "${@:2}" || status=1
}
if [ $# -gt 0 ]; then
    run all "$@"
else
    for fixture in $(grep -ho "^Public Class [A-Za-z]*" tests/*.vb | cut -d" " -f3); do
        run "$fixture" --where "class == Tests.$fixture"
    done
fi
python3 - <<'PY'
import glob, xml.etree.ElementTree as ET
runs = [ET.parse(f).getroot() for f in glob.glob('run/TestResult-*.xml')]
print(f"{sum(int(r.get('passed') or 0) for r in runs)} passed, {sum(int(r.get('failed') or 0) for r in runs)} failed")
PY
exit $status
