#!/usr/bin/env bash
# Starts the web stand-in (Program.vb says what it stands in for) on 127.0.0.1:${ZENTAZA_WEB_PORT:-8088}
# in the background; idempotent. Served folder: ${ZENTAZA_WWW:-.run/www}; request log: .run/web/.
# The suite reaches it with http_proxy=http://127.0.0.1:8088 (fixed download URLs, translation,
# patch service) and through Config.Common.Zentaza_Service_URL.
# One data set with the socket stand-in (stubs/VendorServer): files/ and download/Patches/ of the
# served folder are links to its files/ and files/patches/.
set -u
HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
ROOT="$(cd "$HERE/../.." && pwd)"
PORT="${ZENTAZA_WEB_PORT:-8088}"
WWW="${ZENTAZA_WWW:-$ROOT/.run/www}"
LOG="$ROOT/.run/web"
VENDOR="${VENDOR_DIR:-$ROOT/.run/vendor}"
mkdir -p "$WWW/download" "$LOG" "$VENDOR/files/patches"
[ -e "$WWW/files" ] || ln -s "$VENDOR/files" "$WWW/files"
[ -e "$WWW/download/Patches" ] || ln -s "$VENDOR/files/patches" "$WWW/download/Patches"
if (exec 3<>"/dev/tcp/127.0.0.1/$PORT") 2>/dev/null; then exit 0; fi
EXE="$HERE/bin/Debug/WebStandin.exe"
if [ ! -f "$EXE" ] || [ "$HERE/Program.vb" -nt "$EXE" ]; then
  env -u http_proxy -u https_proxy dotnet build "$HERE/WebStandin.vbproj" -v q -nologo -clp:ErrorsOnly >"$LOG/build.log" 2>&1 || exit 1
fi
PFX="$(bash "$HERE/cert.sh")"
nohup mono "$EXE" "$PORT" "$WWW" "$LOG" "$PFX" >>"$LOG/standin.log" 2>&1 </dev/null &
echo $! >"$LOG/standin.pid"
for _ in $(seq 1 50); do
  (exec 3<>"/dev/tcp/127.0.0.1/$PORT") 2>/dev/null && exit 0; sleep 0.2
done
exit 1
