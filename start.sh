#!/usr/bin/env bash
# Starts the program as a user runs it: builds, starts the stand-in server (stubs/NvociServer), makes a card
# (card.p12, whose password is the PIN) beside NVOCI_Main.exe, where the card reader stand-in
# (stubs/CardReader) reads it, and runs NVOCI_Main under Xvfb (or on $DISPLAY when there is one) with
# MONO_IOMAP=all and http_proxy set to the stand-in, so the program's fixed addresses reach it.
#   bash start.sh [certificate serial] [PIN] [issuer]
# Serials the stand-in knows: 1001 營造廠, 2001 代辦業者, 3001 營造廠 with no first-time agreement yet.
set -eo pipefail
cd "$(dirname "$0")"
port="${NVOCI_PORT:-18080}"; serial="${1:-1001}"; pin="${2:-1234}"; issuer="${3:-內政部憑證管理中心}"
dotnet build NVOCI.slnx -v q -nologo -clp:ErrorsOnly
app=NVOCI_Main/bin/Debug/net48
mono stubs/NvociServer/bin/Debug/net48/NvociServer.exe "$port" > "$app/nvociserver.log" 2>&1 &
server=$!
trap 'kill $server 2>/dev/null' EXIT
for i in $(seq 100); do grep -q "stand-in server on" "$app/nvociserver.log" && break; sleep 0.2; done
kill -0 $server
# the card: a certificate with this serial, holder name (CN), ID number (serialNumber) and IC card number (OU)
tmp=$(mktemp -d)
openssl req -x509 -newkey rsa:2048 -nodes -keyout "$tmp/ca.key" -out "$tmp/ca.pem" -days 3650 -utf8 \
  -subj "/C=TW/CN=$issuer" 2>/dev/null
openssl req -x509 -newkey rsa:2048 -nodes -keyout "$tmp/card.key" -out "$tmp/card.pem" -days 365 -utf8 \
  -set_serial "0x$serial" -CA "$tmp/ca.pem" -CAkey "$tmp/ca.key" \
  -subj "/C=TW/CN=王小明/serialNumber=A123456789/OU=TP0300000000$serial/emailAddress=user@example.com" 2>/dev/null
openssl pkcs12 -export -in "$tmp/card.pem" -inkey "$tmp/card.key" -out "$app/card.p12" -passout "pass:$pin" \
  -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1
rm -rf "$tmp"
cd "$app"
export MONO_IOMAP=all http_proxy="http://127.0.0.1:$port"
# a newer version on the server: the program starts NVOCIProgramUpdate.exe and ends, the updater starts it again;
# the stand-in server (and Xvfb) stay until the last of them ends
run='mono NVOCI_Main.exe; while pgrep -f "$PWD/(NVOCI_Main|NVOCIProgramUpdate)\.exe" >/dev/null; do sleep 1; done'
if [ -n "$DISPLAY" ]; then bash -c "$run"; else xvfb-run -a bash -c "$run"; fi
