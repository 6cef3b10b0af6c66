# Sourced by the scripts at the root: what a run of either program needs on this machine.
ROOT="$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)"
export LANG=he_IL.UTF-8 LC_ALL=he_IL.UTF-8

# The label PDFs open C:\Windows\Fonts\arial.ttf and arialbd.ttf, which under Mono are relative
# file names with backslashes: files of exactly those names in the working folder, linked to
# Liberation Sans (Arial's metrics, with Hebrew).
link_fonts() {
  ln -sf /usr/share/fonts/truetype/liberation2/LiberationSans-Regular.ttf "$1/C:\\Windows\\Fonts\\arial.ttf"
  ln -sf /usr/share/fonts/truetype/liberation2/LiberationSans-Bold.ttf "$1/C:\\Windows\\Fonts\\arialbd.ttf"
}

# Runs a command under Xvfb only when no display is set.
with_display() {
  if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a -s "-screen 0 1600x1200x24" "$@"; fi
}

# Mono drops the drive letter when it starts a program: the updater's restart of C:\Alretix\BrabeLor.exe
# (its target folder, a folder of that name here) looks for /Alretix/BrabeLor.exe, linked to it.
link_update_target() {
  ln -sfn "$ROOT/out/C:\\Alretix" /Alretix
}
