#!/usr/bin/env bash
# Lays out the driver package that 002 DriverSetupApp expects beside itself, in DEST:
#   DEST/DriverSetup/x64/setup.exe, DEST/DriverSetup/x86/setup.exe   the installer stand-in (setup.vb)
#   DEST/DriverSetup/x64/seicert.cer, DEST/DriverSetup/x86/seicert.cer  a test certificate (DER)
# The certificate is made here with openssl: self-signed, not a CA (basicConstraints CA:FALSE,
# code signing only), and its private key is thrown away, so the copy DriverSetupApp puts in the
# LocalMachine Root store can vouch for nothing. Mono keeps that store under
# /usr/share/.mono/certs/Trust; `certmgr -del -c -m Trust <thumbprint>` removes it.
#   stubs/driversetup/install.sh DEST
set -euo pipefail
dest=${1:?usage: install.sh DEST}
here=$(cd "$(dirname "$0")" && pwd)
exe=$here/bin/Debug/setup.exe
if [ ! -e "$exe" ] || [ "$here/setup.vb" -nt "$exe" ]; then
  dotnet build -nologo -v q "$here/setup.vbproj" >/dev/null
fi
cert=$here/obj/seicert.cer
if [ ! -e "$cert" ]; then
  mkdir -p "$here/obj"
  key=$(mktemp)
  openssl req -x509 -newkey rsa:2048 -nodes -keyout "$key" -days 3650 -outform DER -out "$cert" \
    -subj "/CN=Driver Setup Test Publisher (stand-in)" \
    -addext "basicConstraints=critical,CA:FALSE" -addext "keyUsage=critical,digitalSignature" \
    -addext "extendedKeyUsage=codeSigning" 2>/dev/null
  rm -f "$key"
fi
for arch in x64 x86; do
  mkdir -p "$dest/DriverSetup/$arch"
  cp "$exe" "$cert" "$dest/DriverSetup/$arch/"
done
