#!/usr/bin/env bash
# Builds FRG and runs its tests under Mono; see README.md. HOME is a temporary folder for the run.
set -e
cd "$(dirname "$0")"
dotnet build tests/FRG.Tests -nologo -v q
export MONO_IOMAP=all FONTCONFIG_FILE="$PWD/stubs/fonts.conf" DOTNET_CLI_HOME="$HOME" HOME="$(mktemp -d)"
run=(dotnet test tests/FRG.Tests --no-build -nologo)
if [ -z "${DISPLAY:-}" ]; then
    run=(xvfb-run -a -s "-screen 0 1280x1024x24" "${run[@]}")
fi
"${run[@]}"
