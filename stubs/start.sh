#!/usr/bin/env bash
# Starts InfraView under Mono (on $DISPLAY, or under Xvfb when there is none) with the device
# stand-ins: for each device port of the settings file, a DeviceStandIn (analyzer or barometer as
# the settings say) on a pseudo-terminal linked as COMn in $INFRAVIEW_DEVICES (default
# $HOME/InfraView-devices), reading its values from readings.txt there. The stand-ins end when
# the program exits. Arguments go to the program.
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
devices=${INFRAVIEW_DEVICES:-$HOME/InfraView-devices}
mkdir -p "$devices"

dotnet build "$root/src/InfraView.vbproj" -nologo -v q >/dev/null
dotnet build "$root/stubs/DeviceStandIn/DeviceStandIn.vbproj" -nologo -v q >/dev/null
gcc -shared -fPIC -o "$root/stubs/serialline.so" "$root/stubs/serialline.c" -ldl
exe="$root/src/bin/Debug/net48/InfraView.exe"
standin="$root/stubs/DeviceStandIn/bin/Debug/net48/DeviceStandIn.exe"
settings="$root/src/bin/Debug/net48/InfraView.ini"

readings="$devices/readings.txt"
[ -f "$readings" ] || echo "120 0.50 14.20 1.10 800 760.00" > "$readings"
echo "Device readings (HC CO CO2 O2 RPM Pressure): $readings"

# [Devices] port_N and barometer_N of the settings file.
setting() { awk -F= -v key="$1" '/^\[/{s=$0} s=="[Devices]" && $1==key {print $2}' "$settings" | tr -d '\r'; }
pids=()
trap 'kill "${pids[@]}" 2>/dev/null || true' EXIT
count=$(setting device_count)
for ((i = 1; i <= ${count:-0}; i++)); do
  port=$(setting "port_$i")
  [ -n "$port" ] || continue
  mode=analyzer
  case "$(setting "barometer_$i")" in yes|Yes) mode=barometer ;; esac
  rm -f "$devices/COM$port"
  socat "pty,link=$devices/COM$port,raw,echo=0" \
    "EXEC:mono $standin $mode $readings --log $devices/COM$port.log" &
  pids+=($!)
  for _ in $(seq 50); do [ -e "$devices/COM$port" ] && break; sleep 0.1; done
  echo "COM$port: $mode stand-in (log $devices/COM$port.log)"
done

run=(env LD_PRELOAD="$root/stubs/serialline.so" INFRAVIEW_SERIAL_DIR="$devices" MONO_IOMAP=all mono "$exe" "$@")
if [ -n "${DISPLAY:-}" ]; then
  "${run[@]}"
else
  xvfb-run -a -s "-screen 0 1600x1200x24" "${run[@]}"
fi
