#!/usr/bin/env bash
# Builds (when a source is newer than the build) and starts the maintenance center server stand-in.
# Runs in this folder, so relative paths (server.conf, serials.txt, packages/, data/) are this folder's.
# Arguments go to server.exe, e.g.:  stubs/server/run.sh --port 8080 --set 'mainteapl.*=1.001'
set -euo pipefail
cd "$(dirname "$0")"
exe=bin/Debug/server.exe
if [ ! -f "$exe" ] || [ -n "$(find . installer -maxdepth 1 \( -name '*.vb' -o -name '*.vbproj' \) -newer "$exe" -print -quit)" ]; then
  dotnet build server.vbproj -nologo -v q >&2
fi
exec mono "$exe" "$@"
