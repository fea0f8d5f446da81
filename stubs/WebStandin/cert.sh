#!/usr/bin/env bash
# STAND-IN support, not part of the suite: makes the certificate the stand-ins answer TLS with
# (the web stand-in for https through the proxy, the mail stand-in for STARTTLS), signed by a local
# "Zentaza Stand-in CA <random>" (its own name, so that CAs of other checkouts do not replace it) that is added to Mono's trust store of this user (cert-sync --user), so the
# suite's unchanged TLS code (SmtpClient.EnableSsl, https WebClient/HttpClient) validates it.
# Host names: the https hosts the code names, plus any in ZENTAZA_TLS_NAMES ("DNS:a.b,DNS:c.d").
# Idempotent. Prints the .pfx path.
set -eu
ROOT="$(cd "$(dirname "${BASH_SOURCE[0]}")/../.." && pwd)"
CERTS="$ROOT/.run/certs"
NAMES="DNS:smtp.gmail.com,DNS:translate.yandex.net,DNS:patch-web-a.example,DNS:patch-web-b.example,DNS:updates.example,DNS:www.patch-server.example,DNS:www.vendor-updates.example,DNS:downloads.vendor-updates.example,DNS:downloads.vendor.example,DNS:www.pill-photo-source.example,DNS:www.vendor-site.example,DNS:*.example,DNS:zentaza.ngrok.example,DNS:zentaza.pagekite.example,DNS:localhost,IP:127.0.0.1${ZENTAZA_TLS_NAMES:+,$ZENTAZA_TLS_NAMES}"
mkdir -p "$CERTS"
cd "$CERTS"
if [ ! -f ca.crt ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -keyout ca.key -out ca.crt -days 3650 \
    -subj "/CN=Zentaza Stand-in CA $(openssl rand -hex 4)" -addext "basicConstraints=critical,CA:TRUE" \
    -addext "keyUsage=critical,keyCertSign,cRLSign" >/dev/null 2>&1
  rm -f trusted standin.pfx
fi
if [ ! -f standin.pfx ] || [ "$(cat names 2>/dev/null)" != "$NAMES" ]; then
  openssl req -newkey rsa:2048 -nodes -keyout standin.key -out standin.csr -subj "/CN=smtp.gmail.com" >/dev/null 2>&1
  printf 'subjectAltName=%s\nextendedKeyUsage=serverAuth\nbasicConstraints=CA:FALSE\n' "$NAMES" > standin.ext
  openssl x509 -req -in standin.csr -CA ca.crt -CAkey ca.key -CAcreateserial -out standin.crt -days 3650 \
    -extfile standin.ext >/dev/null 2>&1
  openssl pkcs12 -export -out standin.pfx -inkey standin.key -in standin.crt -passout pass: \
    -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 >/dev/null 2>&1
  echo "$NAMES" > names
fi
if [ ! -f trusted ]; then
  cert-sync --user "$CERTS/ca.crt" >/dev/null 2>&1 && touch trusted
fi
echo "$CERTS/standin.pfx"
