#!/usr/bin/env bash
# Makes a self-signed certificate for localhost (once), installs it for Mono's HttpListener on
# port 8443 (where the EBT host stand-in listens) and trusts it for Mono's HTTPS clients.
set -euo pipefail
dir="$HOME/.config/.mono/httplistener"
mkdir -p "$dir"
work=$(mktemp -d)
if [ ! -f "$dir/8443.cer" ] || [ ! -f "$dir/8443.pvk" ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=localhost" \
    -addext "subjectAltName=DNS:localhost" -keyout "$work/key.pem" -out "$work/cert.pem" 2>/dev/null
  openssl x509 -in "$work/cert.pem" -outform DER -out "$dir/8443.cer"
  openssl rsa -in "$work/key.pem" -outform PVK -pvk-none -out "$dir/8443.pvk" 2>/dev/null
fi
openssl x509 -inform DER -in "$dir/8443.cer" -out "$work/cert.pem"
rm -f "$HOME/.config/.mono/new-certs/Trust/$(openssl x509 -in "$work/cert.pem" -noout -subject_hash).0"
cert-sync --quiet --user "$work/cert.pem"
rm -rf "$work"
echo "certificate for localhost:8443 installed in $dir"
