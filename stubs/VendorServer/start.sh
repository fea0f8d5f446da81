#!/usr/bin/env bash
# Starts the vendor server stand-in (see Program.vb) on 127.0.0.1:51489 and :53622, in the
# background, unless it already listens. Folder: VENDOR_DIR (default <repo>/.run/vendor), with
# store/ (what it keeps) and files/ (what it serves). Log: <VENDOR_DIR>/server.log.
# The code's host names reach it through /etc/hosts lines that scripts/env.sh adds.
set -u
HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
ROOT="$(cd "$HERE/../.." && pwd)"
export VENDOR_DIR="${VENDOR_DIR:-$ROOT/.run/vendor}"
mkdir -p "$VENDOR_DIR"
listening() { (exec 3<>/dev/tcp/127.0.0.1/51489) 2>/dev/null && (exec 3<>/dev/tcp/127.0.0.1/53622) 2>/dev/null; }
listening && exit 0
EXE="$HERE/bin/Debug/VendorServer.exe"
if [ ! -f "$EXE" ] || [ "$HERE/Program.vb" -nt "$EXE" ]; then
  env -u http_proxy -u https_proxy dotnet build "$HERE/VendorServer.vbproj" -nologo -v q -clp:ErrorsOnly >>"$VENDOR_DIR/build.log" 2>&1 || exit 1
fi
nohup mono "$EXE" >>"$VENDOR_DIR/server.log" 2>&1 </dev/null &
echo $! >"$VENDOR_DIR/server.pid"
for _ in $(seq 1 50); do listening && exit 0; sleep 0.2; done
echo "vendor server did not start (see $VENDOR_DIR/server.log)" >&2; exit 1
