#!/bin/bash
# Starts UnInstaller.exe (build.sh first) with the Windows stand-in, so C:\ is WIN32_DRIVE.
cd "$(dirname "$0")"
source stubs/env.sh
LD_PRELOAD=$WIN32_PRELOAD exec mono UnInstaller/bin/Debug/UnInstaller.exe "$@"
