#!/usr/bin/env bash
# Richtet die Stand-ins ein (stubs/setup.sh), baut das Programm und startet es unter Xvfb :99;
# Argumente wie /I und /ALL gehen an das Programm. C:\ ist / (Link stubs/out/lauf/C:).
set -euo pipefail
cd "$(dirname "$0")"
bash stubs/setup.sh
dotnet build src -v q -nologo >/dev/null
cd stubs/out/lauf
DISPLAY=${DISPLAY:-:99} MONO_IOMAP=all TERRA_PATH_BIN=${TERRA_PATH_BIN-$PWD/../terra} exec mono ../../../src/bin/Debug/net48/Installationsassistent.exe "$@"
