#!/usr/bin/env bash
# Starts the mail stand-in (Program.vb says what it stands in for) on
# 127.0.0.1:${ZENTAZA_SMTP_PORT:-587} in the background; idempotent. Each accepted message is written
# to ${ZENTAZA_MAIL_DIR:-.run/mail}/<time>-<n>.eml. The suite's mail host smtp.gmail.com reaches it
# through the host table: "127.0.0.1 smtp.gmail.com" in /etc/hosts.
set -u
HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
ROOT="$(cd "$HERE/../.." && pwd)"
PORT="${ZENTAZA_SMTP_PORT:-587}"
MAIL="${ZENTAZA_MAIL_DIR:-$ROOT/.run/mail}"
LOG="$ROOT/.run/web"
mkdir -p "$MAIL" "$LOG"
if (exec 3<>"/dev/tcp/127.0.0.1/$PORT") 2>/dev/null; then exit 0; fi
EXE="$HERE/bin/Debug/MailStandin.exe"
if [ ! -f "$EXE" ] || [ "$HERE/Program.vb" -nt "$EXE" ]; then
  env -u http_proxy -u https_proxy dotnet build "$HERE/MailStandin.vbproj" -v q -nologo -clp:ErrorsOnly >"$LOG/mail-build.log" 2>&1 || exit 1
fi
PFX="$(bash "$ROOT/stubs/WebStandin/cert.sh")"
nohup mono "$EXE" "$PORT" "$MAIL" "$PFX" >>"$LOG/mail.log" 2>&1 </dev/null &
echo $! >"$LOG/mail.pid"
for _ in $(seq 1 50); do
  (exec 3<>"/dev/tcp/127.0.0.1/$PORT") 2>/dev/null && exit 0; sleep 0.2
done
exit 1
