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
trap 'kill $SERVER_PIDS 2> /dev/null' EXIT
console=${NUGET_PACKAGES:-$HOME/.nuget/packages}/nunit.consolerunner/3.22.0/tools/nunit3-console.exe
set +e
LD_PRELOAD=$WIN32_PRELOAD mono "$console" tests/bin/Debug/Tests.dll --inprocess --domain=Single --workers=0 --noheader --result=run/TestResult.xml "$@"
status=$?
python3 - <<'PY'
import xml.etree.ElementTree as ET
r = ET.parse('run/TestResult.xml').getroot()
print(f"{r.get('passed')} passed, {r.get('failed')} failed")
PY
exit $status
