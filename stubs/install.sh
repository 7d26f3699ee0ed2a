#!/bin/bash
# Set-up for the stand-ins of TelroTro's outside services (run once; safe to run again):
# Debian packages, azurite (npm) and smtp4dev (dotnet tool) into stubs/.tools, a TLS certificate for
# the SMTP stand-in trusted by Mono, the time-zone name the code asks Mono for, and the VB stand-ins.
set -e
cd "$(dirname "$0")"
T=$PWD/.tools
mkdir -p "$T"
SUDO=; [ "$(id -u)" = 0 ] || SUDO=sudo

need=
for p in mono-complete libmono-system-windows-forms4.0-cil xvfb xauth ca-certificates-mono openssl tzdata; do
  dpkg -s $p >/dev/null 2>&1 || need="$need $p"
done
[ -z "$need" ] || { $SUDO apt-get update && $SUDO apt-get install -y $need; }

# Azure Blob Storage stand-in
[ -x "$T/azurite/node_modules/.bin/azurite-blob" ] || npm install --prefix "$T/azurite" azurite@3.37.0
# SMTP server stand-in
[ -x "$T/smtp4dev/smtp4dev" ] || dotnet tool install --tool-path "$T/smtp4dev" Rnwood.Smtp4dev --version 3.15.0

# Self-signed certificate for 127.0.0.1/localhost, made once a machine: every checkout uses the one
# Mono trusts. Mono's TLS (BoringSSL) matches the host name the code connects to only against DNS
# names, so 127.0.0.1 is also listed as a DNS name.
CRT=/usr/local/share/ca-certificates/telrotro-smtp-standin.crt
KEY=/usr/local/share/telrotro-smtp-standin.key
if [ ! -f $CRT ] || [ ! -f $KEY ]; then
  # An older certificate of ours left in Mono's store would be taken for the new one's issuer.
  for f in /usr/share/.mono/certs/Trust/*.cer; do
    openssl x509 -inform der -in "$f" -noout -subject 2>/dev/null | grep -q "TelroTro SMTP stand-in" && $SUDO rm -f "$f"
  done
  $SUDO openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj "/CN=localhost/O=TelroTro SMTP stand-in" \
    -keyout $KEY -out $CRT \
    -addext "subjectAltName=DNS:localhost,DNS:127.0.0.1,IP:127.0.0.1" \
    -addext "basicConstraints=critical,CA:TRUE" \
    -addext "keyUsage=digitalSignature,keyEncipherment,keyCertSign" -addext "extendedKeyUsage=serverAuth"
  # Trust it system-wide; update-ca-certificates runs Debian's mono hook (cert-sync of the whole
  # bundle) so Mono's store gets it too. (A bare cert-sync of this one file would drop every other CA.)
  $SUDO update-ca-certificates
fi
cp $CRT "$T/smtp-cert.pem"; cp $KEY "$T/smtp-key.pem"

# AzureDataSyncChecker asks for the Windows zone id "Central Standard Time"; Mono on Linux looks it
# up as a file name under /usr/share/zoneinfo.
[ -e "/usr/share/zoneinfo/Central Standard Time" ] || $SUDO ln -s America/Chicago "/usr/share/zoneinfo/Central Standard Time"

# VB stand-ins
for p in InventoryApi SyncService SqlServer; do
  [ ! -d "$p" ] || dotnet build -c Release "$p" -v q -nologo
done
