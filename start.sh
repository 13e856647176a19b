#!/usr/bin/env bash
# Starts the maintenance tool (006 MainteApp) under Mono against the stand-ins, offline:
# builds what is missing or older than its sources, starts Xvfb when there is no DISPLAY, sets the
# driver's registry entry (stubs/registry), announces the splicer's USB device to the WMI stand-in,
# starts the stand-in splicer (stubs/splicer) on a socat pty whose other end is the link COM<n> in
# the program's folder, writes app_setting.conf when absent, runs `mono MainteApp.exe`, and stops
# the stand-ins when the program ends.
#   ./start.sh [--serial SN] [--firmware VER] [--variant OTHER|ST_U7C|ST_T72C] [--usb 2.0|1.1] [--com N]
#              [--busy PREFIXES] [--splices N] [--server [PORT]] [--server-set KEY=VALUE]...
#              [--unplugged | --plug-after S] [--driver-missing] [--no-camera] [--setting KEY=VALUE]...
# --serial   the splicer's 12-character serial number; its first two characters are its type (39X000000001)
# --firmware its firmware version, the reply to MM888 (the version a software update installed, else 1.30)
# --variant  FUSION_SPLICER_VARIANT written to app_setting.conf (OTHER when the file is new;
#            otherwise the file's value is kept unless this is given)
# --usb      the USB speed the UsbInfo stand-in reports (2.0; 1.1 ends the program with its message)
# --com      the COM port number of the splicer's USB serial device (3)
# --busy     the stand-in splicer answers BUSY to commands starting with one of these (comma-separated) prefixes
# --splices  the splice records the stand-in splicer holds, written anew (12 when not given; 0: an empty history)
# --server   online: starts the server stand-in (stubs/server) on 127.0.0.1:PORT (8080) and writes
#            BASE_URI=http://127.0.0.1:PORT/ and CENTER_SERVICE_PERMISSION=True to app_setting.conf
# --server-set  a server.conf line for the server stand-in (repeatable), e.g. 'mainteapl.*=1.001'
# --unplugged      start with the splicer's USB device unplugged (no COM link, no WMI device);
#                  `kill -USR2 <pid>` plugs it in, `kill -USR1 <pid>` unplugs it (pid printed at start)
# --plug-after S   start unplugged and plug the device in after S seconds
# --driver-missing the device announced without its driver (WMI ConfigManagerErrorCode 28, no
#                  registry entry), DriverSetupApp.exe and DriverSetup\ (stubs/driversetup) beside MainteApp
# --no-camera      no USB camera (stubs/DirectShow); with a camera the program ignores a USB unplug
# --setting  an [APP_SETTING] line written to app_setting.conf (repeatable), e.g. SOFTWARE_UPDATE_PROCEDURE=1
set -euo pipefail
cd "$(dirname "$0")"
root=$PWD
serial=39X000000001 firmware= variant= usb=2.0 com=3 busy=() splices=() server= server_args=() plug_after=0 driver_missing= settings=()
while [ $# -gt 0 ]; do
  case "$1" in
    --serial) serial=$2; shift 2 ;;
    --firmware) firmware=$2; shift 2 ;;
    --variant) variant=$2; shift 2 ;;
    --usb) usb=$2; shift 2 ;;
    --com) com=$2; shift 2 ;;
    --busy) busy=(--busy "$2"); shift 2 ;;
    --splices) splices=(--splices "$2"); shift 2 ;;
    --server) server=8080; shift; if [[ ${1:-} =~ ^[0-9]+$ ]]; then server=$1; shift; fi ;;
    --server-set) server_args+=(--set "$2"); shift 2 ;;
    --unplugged) plug_after=never; shift ;;
    --plug-after) plug_after=$2; shift 2 ;;
    --driver-missing) driver_missing=1; shift ;;
    --no-camera) export DSHOW_STAND_IN_CAMERA=none; shift ;;
    --setting) settings+=("$2"); shift 2 ;;
    *) sed -n '8,28p' "$0" >&2; exit 2 ;;
  esac
done
case "$variant" in ""|OTHER|ST_U7C|ST_T72C) ;; *) echo "--variant takes OTHER, ST_U7C or ST_T72C" >&2; exit 2 ;; esac

# Build what is missing or older than its sources.
stale() { # stale OUTPUT DIR...: true when OUTPUT is missing or a source under DIR is newer
  local out=$1; shift
  [ ! -e "$out" ] || [ -n "$(find "$@" \( -name bin -o -name obj \) -prune -o -type f -newer "$out" -print -quit)" ]
}
app=006_MainteApp/src/bin/Debug
stale $app/MainteApp.exe 00?_*/src stubs/wmi stubs/UsbInfo stubs/DirectShow stubs/charting Directory.Build.props &&
  dotnet build -nologo -v q 006_MainteApp/src/MainteApp.vbproj
if [ -n "$driver_missing" ]; then
  stale 002_DriverSetupApp/src/bin/Debug/DriverSetupApp.exe 002_DriverSetupApp/src 004_common/src 007_UsbInfoLib/src stubs/wmi stubs/UsbInfo &&
    dotnet build -nologo -v q 002_DriverSetupApp/src/DriverSetupApp.vbproj
  # DriverSetupApp.exe where MainteApp starts it (its own folder), with the driver package beside it.
  cp 002_DriverSetupApp/src/bin/Debug/DriverSetupApp.exe* $app/
  cp -n 002_DriverSetupApp/src/bin/Debug/*.dll $app/
  stubs/driversetup/install.sh $app
fi
stale stubs/splicer/bin/Debug/splicer.exe stubs/splicer && dotnet build -nologo -v q stubs/splicer/splicer.vbproj
stale stubs/registry/bin/Debug/DriverRegistry.exe stubs/registry && dotnet build -nologo -v q stubs/registry/DriverRegistry.vbproj
stubs/win32/build.sh
stale stubs/ptyshim/ptyshim.so stubs/ptyshim/ptyshim.c && gcc -shared -fPIC -o stubs/ptyshim/ptyshim.so stubs/ptyshim/ptyshim.c -ldl

state=$(mktemp -d "${TMPDIR:-/tmp}/mainteapp-start.XXXXXX")
pids=()
cleanup() {
  [ -n "${app_pid:-}" ] && kill "$app_pid" 2>/dev/null || true
  unplug
  for ((i=${#pids[@]}-1; i>=0; i--)); do kill "${pids[i]}" 2>/dev/null || true; done
  wait 2>/dev/null || true
  rm -f "$root/$app/COM$com"
  rm -rf "$state"
}
trap cleanup EXIT

if [ -z "${DISPLAY:-}" ]; then
  n=99; while [ -e /tmp/.X$n-lock ]; do n=$((n+1)); done
  Xvfb :$n -screen 0 1280x1024x24 -nolisten tcp >"$state/xvfb.log" 2>&1 &
  pids+=($!)
  export DISPLAY=:$n
  for _ in $(seq 50); do [ -e /tmp/.X11-unix/X$n ] && break; sleep 0.1; done
  echo "Xvfb on DISPLAY=$DISPLAY"
fi

# The driver's Uninstall entry (the current driver) in Mono's registry; none when it is missing.
reg_version=16842752 pnp_code=0
[ -n "$driver_missing" ] && reg_version=none pnp_code=28
mono stubs/registry/bin/Debug/DriverRegistry.exe $reg_version

# The splicer's USB device: plugging it in starts the stand-in splicer on one end of a pty pair
# whose other end is COM<n> in the program's folder (Main makes that folder the working folder,
# and Mono opens the port name as a path), then shows the device in WMI's Win32_PnPEntity (driver
# installed: ConfigManagerErrorCode 0; missing: 28). Unplugging comments the device's line out
# (keeping its driver state for the next plug) and stops the splicer and its pty. The WMI
# stand-in sends the program's registered window WM_DEVICECHANGE on either change.
export WMI_STAND_IN_DIR=$state/wmi
mkdir -p "$WMI_STAND_IN_DIR"
pnp=$WMI_STAND_IN_DIR/Win32_PnPEntity.txt
files=${XDG_CACHE_HOME:-$HOME/.cache}/mainteapp-stand-ins/splicer_$serial
dev_pids=()
plug() {
  [ ${#dev_pids[@]} -eq 0 ] || return 0
  socat pty,raw,echo=0,link="$root/$app/COM$com" pty,raw,echo=0,link="$state/splicer-pty" 2>>"$state/socat.log" &
  dev_pids+=($!)
  for _ in $(seq 50); do [ -e "$state/splicer-pty" ] && [ -e "$root/$app/COM$com" ] && break; sleep 0.1; done
  mono stubs/splicer/bin/Debug/splicer.exe --port "$state/splicer-pty" --dir "$files" \
    --serial "$serial" ${firmware:+--firmware "$firmware"} --usb "$usb" ${busy[@]+"${busy[@]}"} ${splices[@]+"${splices[@]}"} &
  dev_pids+=($!)
  if [ -s "$pnp" ]; then
    sed -i 's/^#//' "$pnp"
  else
    printf 'DeviceID=USB\\VID_1B58&PID_0110&MI_02\\6&2A3B&0&0002\tCaption=USB Serial Device (COM%s)\tManufacturer=SOLTEZO ELECTRIC IND.LTD.\tConfigManagerErrorCode=%s\n' \
      "$com" "$pnp_code" >"$pnp"
  fi
  echo "splicer's USB device plugged in (COM$com)"
}
unplug() {
  [ ${#dev_pids[@]} -gt 0 ] || return 0
  sed -i 's/^\([^#]\)/#\1/' "$pnp"
  for ((i=${#dev_pids[@]}-1; i>=0; i--)); do kill "${dev_pids[i]}" 2>/dev/null || true; wait "${dev_pids[i]}" 2>/dev/null || true; done
  dev_pids=()
  rm -f "$root/$app/COM$com"
  echo "splicer's USB device unplugged"
}
trap 'unplug' USR1
trap 'plug' USR2
echo "unplug the splicer: kill -USR1 $$; plug it in: kill -USR2 $$"
case "$plug_after" in
  0) plug ;;
  never) ;;
  *) (sleep "$plug_after"; kill -USR2 $$) & pids+=($!) ;;
esac

# app_setting.conf (%APPDATA% is ~/.config under Mono): offline, with the variant.
conf_dir="${XDG_CONFIG_HOME:-$HOME/.config}/Fusion Splicer Maintenance Tool"
conf=$conf_dir/app_setting.conf
if [ ! -e "$conf" ]; then
  mkdir -p "$conf_dir"
  printf '[APP_SETTING]\r\nCENTER_SERVICE_PERMISSION=False\r\nFUSION_SPLICER_VARIANT=%s\r\n' "${variant:-OTHER}" >"$conf"
elif [ -n "$variant" ]; then
  if grep -q '^FUSION_SPLICER_VARIANT=' "$conf"; then
    sed -i "s/^FUSION_SPLICER_VARIANT=[^\r]*/FUSION_SPLICER_VARIANT=$variant/" "$conf"
  else
    sed -i "s/^\[APP_SETTING\]\r\?$/&\nFUSION_SPLICER_VARIANT=$variant\r/" "$conf"
  fi
fi
# Online: the server stand-in on 127.0.0.1, its address and the permission in app_setting.conf.
if [ -n "$server" ]; then
  server_data=${XDG_CACHE_HOME:-$HOME/.cache}/mainteapp-stand-ins/server
  mkdir -p "$server_data"
  stubs/server/run.sh --port "$server" --data "$server_data" "${server_args[@]}" >"$server_data/server.log" 2>&1 &
  pids+=($!)
  for _ in $(seq 600); do grep -q '^BASE_URI=' "$server_data/server.log" && break; sleep 0.1; done
  grep -q '^BASE_URI=' "$server_data/server.log" || { cat "$server_data/server.log" >&2; exit 1; }
  for kv in "BASE_URI=http://127.0.0.1:$server/" CENTER_SERVICE_PERMISSION=True; do
    if grep -q "^${kv%%=*}=" "$conf"; then sed -i "s|^${kv%%=*}=[^\r]*|$kv|" "$conf"
    else sed -i "s|^\[APP_SETTING\]\r\?$|&\n$kv\r|" "$conf"; fi
  done
  echo "server stand-in: http://127.0.0.1:$server/ (log and posts: $server_data)"
fi
for kv in ${settings[@]+"${settings[@]}"}; do
  if grep -q "^${kv%%=*}=" "$conf"; then sed -i "s|^${kv%%=*}=[^\r]*|$kv|" "$conf"
  else sed -i "s|^\[APP_SETTING\]\r\?$|&\n$kv\r|" "$conf"; fi
done
echo "settings: $conf"

export USBINFO_STUB_SPEED=$usb
export MONO_IOMAP=all
export LD_PRELOAD="$root/stubs/win32/libkernel32.so $root/stubs/win32/libuser32.so $root/stubs/ptyshim/ptyshim.so${LD_PRELOAD:+ $LD_PRELOAD}"
status=0
# In the background, so that the shell takes the plug / unplug signals while the program runs.
(cd $app && exec mono MainteApp.exe) &
app_pid=$!
while :; do
  wait $app_pid && status=0 || status=$?
  kill -0 $app_pid 2>/dev/null || break
done
app_pid=
unset LD_PRELOAD
exit $status
