#!/usr/bin/env bash
# Command 3: starts AlretixUpdater with its four arguments:
#   ./start-updater.sh <zip url> <old version> <new version> <store name>
# Its target folder C:\Alretix is a folder of that name in out/.
set -euo pipefail
source "$(dirname "$0")/scripts/common.sh"
cd "$ROOT/out"
[ -x "$ROOT/stubs/servers/start.sh" ] && "$ROOT/stubs/servers/start.sh"
link_update_target
with_display mono AlretixUpdater.exe "$@"
