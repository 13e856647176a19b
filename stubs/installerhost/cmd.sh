#!/bin/sh
# Stands in for cmd.exe (%ComSpec%), which the installer class runs as "cmd /c COMMAND":
# runs COMMAND with sh and exits with its status (regsvr32 is not on this machine: 127).
[ "$1" = /c ] && shift
exec sh -c "$*"
