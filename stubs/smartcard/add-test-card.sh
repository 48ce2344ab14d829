#!/usr/bin/env bash
# Stand-in for the citizen-certificate smart card: the card is a device and is not rebuilt. The program
# looks for the card's certificate and private key in the current user's "My" certificate store, so
# this makes a test RSA key pair and self-signed certificate and puts both into that store (Mono's).
set -euo pipefail
if certmgr -list -c My 2>/dev/null | grep -c "CN=Test Card" >/dev/null; then echo "test card certificate already stored"; exit 0; fi
work=$(mktemp -d)
trap 'rm -rf "$work"' EXIT
pass=test-card
openssl req -x509 -newkey rsa:2048 -sha256 -days 3650 -nodes -subj "/CN=Test Card/O=Test" \
  -keyout "$work/key.pem" -out "$work/cert.pem" 2>/dev/null
openssl pkcs12 -export -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1 -inkey "$work/key.pem" -in "$work/cert.pem" -passout "pass:$pass" -out "$work/card.pfx"
certmgr -add -c -p "$pass" My "$work/card.pfx" >/dev/null
certmgr -importKey -c -p "$pass" My "$work/card.pfx" >/dev/null
echo "test card certificate stored: $(openssl x509 -in "$work/cert.pem" -noout -subject)"
