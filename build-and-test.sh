#!/usr/bin/env bash
# Command 1: installs what a fresh machine lacks (Debian packages, as root), builds both programs
# and runs every test. Test results are written to out/test-results/.
set -euo pipefail
source "$(dirname "$0")/scripts/common.sh"
cd "$ROOT"

packages=(mono-complete libmono-sqlite4.0-cil xvfb xauth xdotool mariadb-server fonts-liberation2 xdg-utils locales gcc)
missing=()
for p in "${packages[@]}"; do dpkg -s "$p" >/dev/null 2>&1 || missing+=("$p"); done
if [ ${#missing[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${missing[@]}" >/dev/null
fi
if ! locale -a | grep -qi '^he_IL.utf8$'; then
  grep -q '^he_IL.UTF-8' /etc/locale.gen || echo 'he_IL.UTF-8 UTF-8' >> /etc/locale.gen
  locale-gen >/dev/null
fi

dotnet build tests/BrabeLor.Tests/BrabeLor.Tests.vbproj -nologo -v q
dotnet build tests/AlretixUpdater.Tests/AlretixUpdater.Tests.csproj -nologo -v q

mkdir -p out/test-results
status=0
for suite in tests:BrabeLor.Tests updater-tests:AlretixUpdater.Tests; do
  folder="out/${suite%%:*}"; name="${suite##*:}"
  link_fonts "$folder"
  (cd "$folder" && with_display mono xunit.console.exe "$name.dll" -noappdomain -noshadow -xml "$ROOT/out/test-results/$name.xml") || status=1
done
exit $status
