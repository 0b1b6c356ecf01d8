#!/usr/bin/env bash
# Builds and starts torbeMex; arguments go to the program (1 also opens the order list).
set -euo pipefail
cd "$(dirname "$0")"
bash stubs/printer/start-printer.sh >/dev/null
dotnet build torbeMex/torbeMex.vbproj -v q -nologo >/dev/null
export FONTCONFIG_FILE="$PWD/stubs/fonts/fonts.conf"
cd torbeMex/bin/Debug/net48
LANG=ja_JP.UTF-8 MONO_IOMAP=all exec mono torbeMex.exe "$@"
