#!/usr/bin/env bash
# Starts one program of the suite: ./start.sh <Program> [args]   (names: see README.md)
# Prepares the machine first (scripts/env.sh: MariaDB, CUPS-PDF, DataDir, stand-ins), builds if needed.
set -u
ROOT="$(cd "$(dirname "$0")" && pwd)"
source "$ROOT/scripts/env.sh"
prog="${1:?usage: ./start.sh <Program> [args]}"; shift
exe=$(find "$ROOT" -path "$ROOT/tests" -prune -o -path "*/bin/*" -name "$prog.exe" -print 2>/dev/null | head -1)
if [ -z "$exe" ]; then
  dotnet build "$ROOT/Zentaza.sln" -nologo -v q -clp:ErrorsOnly >/dev/null
  exe=$(find "$ROOT" -path "$ROOT/tests" -prune -o -path "*/bin/*" -name "$prog.exe" -print 2>/dev/null | head -1)
fi
[ -n "$exe" ] || { echo "no program named $prog"; exit 1; }
cd "$(dirname "$exe")"
exec xvfb-run -a -s "-screen 0 1600x1000x24" mono "$exe" "$@"
