#!/usr/bin/env bash
# Builds the program and its tests, runs them under Mono and Xvfb, prints "N passed, N failed".
# The automatic-design tests run in a process of their own: they share the main window's wizard and
# dialogs with the main-window tests, which would otherwise meet them half-closed.
# The program runs in the French culture its code is written for (Mono takes it from LANG), with a home of its own:
# Mono keeps its file dialogs' last folder in ~/.mono, which an earlier run may have left pointing at a deleted folder.
set -uo pipefail
cd "$(dirname "$0")/.."
unset LC_ALL
dotnet build tests/Tests.vbproj -c Release -nologo -v q || exit 1
pkgs="${NUGET_PACKAGES:-$HOME/.nuget/packages}"
runner="$pkgs/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
reports=()
for part in "-class DordeZa.AutoTests" "-noclass DordeZa.AutoTests"; do
  export XDG_DATA_HOME="$(mktemp -d)" XDG_CONFIG_HOME="$(mktemp -d)"
  report="$(mktemp --suffix=.xml)"
  reports+=("$report")
  # shellcheck disable=SC2086
  HOME="$(mktemp -d)" LANG=fr_FR.UTF-8 xvfb-run -a -s "-screen 0 1600x1000x24" mono "$runner" tests/bin/Release/net48/Tests.dll -noshadow -appdomains denied -parallel none $part -xml "$report" "$@"
done
python3 - "${reports[@]}" <<'PY'
import sys, xml.etree.ElementTree as ET
p = f = 0
for path in sys.argv[1:]:
    try:
        r = ET.parse(path).getroot()
    except Exception:
        f += 1
        continue
    p += sum(int(a.get("passed", 0)) for a in r.iter("assembly"))
    f += sum(int(a.get("failed", 0)) + int(a.get("errors", 0) or 0) for a in r.iter("assembly"))
print(f"{p} passed, {f} failed")
sys.exit(1 if f or p == 0 else 0)
PY
