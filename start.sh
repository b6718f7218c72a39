#!/usr/bin/env bash
# Builds FRG and starts it under Mono; see README.md.
set -e
cd "$(dirname "$0")"
dotnet build src/FRG.vbproj -nologo -v q
export MONO_IOMAP=all FONTCONFIG_FILE="$PWD/stubs/fonts.conf" FRG_RIG="${FRG_RIG:-$HOME/FRG/rig}"
mkdir -p "$FRG_RIG"
if [ -z "${DISPLAY:-}" ]; then
    exec xvfb-run -a -s "-screen 0 1280x1024x24" mono src/bin/Debug/net48/FRG.exe
fi
exec mono src/bin/Debug/net48/FRG.exe
