#!/usr/bin/env bash
# Command 3: starts AlretixUpdater with its four arguments:
#   ./start-updater.sh <zip url> <old version> <new version> <store name>
# Its target folder C:\Alretix is a folder of that name in out/.
set -euo pipefail
source "$(dirname "$0")/scripts/common.sh"
cd "$ROOT/out"
[ -x "$ROOT/stubs/servers/start.sh" ] && "$ROOT/stubs/servers/start.sh"
# Mono drops the drive letter when it starts a program: the updater's restart of C:\Alretix\BrabeLor.exe
# (its target folder, a folder of that name here) looks for /Alretix/BrabeLor.exe, linked to it.
ln -sfn "$ROOT/out/C:\\Alretix" /Alretix
with_display mono AlretixUpdater.exe "$@"
