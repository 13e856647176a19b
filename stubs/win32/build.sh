#!/usr/bin/env bash
# Builds the stand-ins for kernel32.dll and user32.dll (see kernel32.c, user32.c) into this folder.
# Mono's own config maps kernel32.dll to its __Internal symbols, so the libraries are loaded with
# LD_PRELOAD, where __Internal and the probing for "user32.dll" (soname libuser32.so) find them:
#   export LD_PRELOAD="$PWD/stubs/win32/libkernel32.so $PWD/stubs/win32/libuser32.so"
set -euo pipefail
cd "$(dirname "$0")"
for lib in kernel32 user32; do
  if [ ! -e lib$lib.so ] || [ $lib.c -nt lib$lib.so ]; then
    gcc -shared -fPIC -O2 -Wall -Wl,-soname,lib$lib.so -o lib$lib.so $lib.c
  fi
done
