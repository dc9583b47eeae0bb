#!/bin/bash
# Starts the program as its users start it, on this machine: the stand-ins first (start.sh), then
# the build, then albelia.exe under Mono with stubs/bin (Notepad, the browser opener) on the PATH.
set -e
stubs=$(cd "$(dirname "$0")" && pwd)
root=$(dirname "$stubs")
bash "$stubs/start.sh"
dotnet build -v q -nologo "$root/src/albelia.vbproj" >/dev/null
cd "$root"
export PATH="$stubs/bin:$PATH" MONO_IOMAP=all
exec mono "$root/src/bin/Debug/net48/albelia.exe"
