#!/bin/bash
# Starts Windows_Navigator.exe (build.sh first) with the Windows stand-in: the drive is
# WIN32_DRIVE (run/C unless set), a display is the one set or a new Xvfb.
cd "$(dirname "$0")"
source stubs/env.sh
source stubs/servers.sh
if [ -z "$DISPLAY" ]; then
    Xvfb :77 -screen 0 1280x1024x24 > /dev/null 2>&1 &
    export DISPLAY=:77
    sleep 1
fi
LD_PRELOAD=$WIN32_PRELOAD exec mono Windows_Navigator/bin/Debug/Windows_Navigator.exe "$@"
