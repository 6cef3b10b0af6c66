#!/usr/bin/env bash
# Command 2: starts BrabeLor from its build output (out/), after starting the servers stand-in,
# linking the font files and setting LANG=he_IL.UTF-8; under Xvfb only when no display is set.
set -euo pipefail
source "$(dirname "$0")/scripts/common.sh"
cd "$ROOT/out"
[ -x "$ROOT/stubs/servers/start.sh" ] && "$ROOT/stubs/servers/start.sh"
link_fonts .
with_display mono BrabeLor.exe "$@"
