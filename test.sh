#!/usr/bin/env bash
# Builds the whole suite and runs every test assembly under tests/ with xunit.console under Mono
# and Xvfb, against MariaDB, CUPS and the stand-ins that scripts/env.sh starts.
# Ends with one line "N passed, N failed"; exits non-zero on any failure.
set -u
ROOT="$(cd "$(dirname "$0")" && pwd)"
cd "$ROOT"
source scripts/env.sh
env -u http_proxy -u https_proxy dotnet build Zentaza.sln -nologo -v q -clp:ErrorsOnly || { echo "0 passed, 1 failed"; exit 1; }
install_programs
RUNNER="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
pass=0; fail=0; rc=0
mkdir -p .run/results
for dll in tests/*/bin/Debug/*.Tests.dll; do
  [ -f "$dll" ] || continue
  name=$(basename "$dll" .dll)
  xml=".run/results/$name.xml"; rm -f "$xml"
  (cd "$(dirname "$dll")" && timeout 600 xvfb-run -a mono "$RUNNER" "$(basename "$dll")" -noshadow -parallel none -xml "$ROOT/$xml") || rc=1
  if [ -f "$xml" ]; then
    p=$(grep -o '<assembly [^>]*' "$xml" | grep -o ' passed="[0-9]*"' | grep -o '[0-9]*' | head -1)
    f=$(grep -o '<assembly [^>]*' "$xml" | grep -o ' failed="[0-9]*"' | grep -o '[0-9]*' | head -1)
    pass=$((pass + ${p:-0})); fail=$((fail + ${f:-0}))
  else
    fail=$((fail + 1)); rc=1
  fi
done
echo "$pass passed, $fail failed"
[ "$fail" -eq 0 ] && [ "$rc" -eq 0 ] || exit 1
