# Sourced by the start commands and the tests: what the Windows host would give the programs.
# WIN32_DRIVE is the folder that stands for the drive (C:\ and Mono's /:\), run/C unless set.
ROOT=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
export WIN32_DRIVE=${WIN32_DRIVE:-$ROOT/run/C}
mkdir -p "$WIN32_DRIVE"
export LD_LIBRARY_PATH=$ROOT/stubs/win32/lib${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}
export PATH=$ROOT/stubs/bin:$PATH
WIN32_PRELOAD=$ROOT/stubs/win32/lib/libwin32.so
# Windows always has ProgramFilesDir; Mono's registry gets it when it lacks it.
csharp -e 'var k = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(@"SOFTWARE\Microsoft\Windows\CurrentVersion"); if (k.GetValue("ProgramFilesDir") == null) k.SetValue("ProgramFilesDir", @"C:\Program Files");'
