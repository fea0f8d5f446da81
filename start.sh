#!/usr/bin/env bash
# Starts one program of the suite: ./start.sh <Program> [args]   (names: see README.md)
# Prepares the machine first (scripts/env.sh: MariaDB, CUPS-PDF, DataDir, stand-ins), builds if needed.
set -u
ROOT="$(cd "$(dirname "$0")" && pwd)"
source "$ROOT/scripts/env.sh"
prog="${1:?usage: ./start.sh <Program> [args]}"; shift
if [ ! -f "$PROGRAMDIR/$prog.exe" ]; then
  env -u http_proxy -u https_proxy dotnet build "$ROOT/Zentaza.sln" -nologo -v q -clp:ErrorsOnly >/dev/null
  install_programs
fi
exe="$PROGRAMDIR/$prog.exe"
[ -f "$exe" ] || { echo "no program named $prog"; exit 1; }
cd "$PROGRAMDIR"
# on a display of your own (DISPLAY set, e.g. an Xvfb with a tray host such as trayer) or a fresh Xvfb
[ -n "${DISPLAY:-}" ] && exec mono "$exe" "$@"
exec xvfb-run -a -s "-screen 0 1600x1000x24" mono "$exe" "$@"
