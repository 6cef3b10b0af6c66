#!/usr/bin/env bash
# Command 2: starts BrabeLor from its build output (out/), after starting the servers stand-in,
# linking the font files and setting LANG=he_IL.UTF-8; under Xvfb only when no display is set.
set -euo pipefail
source "$(dirname "$0")/scripts/common.sh"
cd "$ROOT/out"
[ -x "$ROOT/stubs/servers/start.sh" ] && "$ROOT/stubs/servers/start.sh"
link_fonts .
# The remote-support program MDI starts (stubs/AnyDesk), beside the program.
[ "$ROOT/stubs/AnyDesk/AnyDesk.cs" -nt AnyDesk.exe ] && mcs -nologo -target:winexe -r:System.Windows.Forms -r:System.Drawing -out:AnyDesk.exe "$ROOT/stubs/AnyDesk/AnyDesk.cs"
link_update_target
with_display mono BrabeLor.exe "$@"
