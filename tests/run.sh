#!/usr/bin/env bash
# Builds MilaVio, its stand-ins and its tests, then runs the tests under Mono and Xvfb from the
# test folder, which is the program's folder for the run (AppPath).
set -euo pipefail
here=$(cd "$(dirname "$0")/.." && pwd)
out=$here/tests/MilaVio.Tests/bin/Debug/net48
shell=$here/stubs/Shell/bin
dotnet build "$here/tests/MilaVio.Tests/MilaVio.Tests.vbproj" -nologo -v q
mkdir -p "$shell"
for lib in user32 Shell32; do gcc -shared -fPIC -o "$shell/lib$lib.so" "$here/stubs/Shell/shell.c"; done
cd "$out"
export MONO_IOMAP=all LD_LIBRARY_PATH=$shell${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}
xvfb-run -a -s "-screen 0 1400x900x24" mono xunit.console.exe MilaVio.Tests.dll -noshadow -appdomains denied -parallel none "$@"
