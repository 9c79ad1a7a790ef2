#!/usr/bin/env bash
# Richtet die Stand-ins ein (stubs/setup.sh), baut das Programm und startet es unter Xvfb :99;
# Argumente wie /I und /ALL gehen an das Programm. C:\ ist über den Link stubs/out/lauf/C: das Wurzelverzeichnis.
set -euo pipefail
cd "$(dirname "$0")"
bash stubs/setup.sh
dotnet build src -v q -nologo >/dev/null
mkdir -p stubs/out/lauf && ln -sfn / stubs/out/lauf/C:
cd stubs/out/lauf
DISPLAY=${DISPLAY:-:99} MONO_IOMAP=all TERRA_PATH_BIN=${TERRA_PATH_BIN-$PWD/../terra} exec mono ../../../src/bin/Debug/net48/Installationsassistent.exe "$@"
