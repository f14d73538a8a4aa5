#!/bin/bash
# Builds every part: the Windows stand-in (gcc), then the solution (all VB projects and the tests).
set -e
cd "$(dirname "$0")"
mkdir -p stubs/win32/lib
gcc -shared -fPIC -O2 -Wall -o stubs/win32/lib/libwin32.so stubs/win32/win32.c -ldl
for name in kernel32 shell32 user32 wininet Wininet; do ln -sf libwin32.so stubs/win32/lib/lib$name.so; done
dotnet build Security.slnx -nologo -v q
