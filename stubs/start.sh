#!/bin/bash
# Starts the program against the device stand-in: a socat pseudo-terminal pair, the stand-in on
# one end (stubs/BmsDevice, answering address 1), the program on the other, each Mono process
# with the serial-line library preloaded. In the program, the Port box takes $BMS_PTY_DIR/ttyBMS.
set -e
stubs=$(cd "$(dirname "$0")" && pwd)
dir=${BMS_PTY_DIR:-/tmp/bms}
mkdir -p "$dir"
socat pty,raw,echo=0,link="$dir/ttyBMS" pty,raw,echo=0,link="$dir/ttyDEV" &
pids=$!
trap 'kill $pids 2>/dev/null' EXIT
while [ ! -e "$dir/ttyDEV" ] || [ ! -e "$dir/ttyBMS" ]; do sleep 0.1; done
export LD_PRELOAD="$stubs/ptyserial.so"
mono "$stubs/BmsDevice/bin/Debug/net48/BmsDevice.exe" "$dir/ttyDEV" "$stubs/bms_registers.txt" "${BMS_ADDRESSES:-1}" &
pids="$pids $!"
cd "$stubs/../src/bin/Debug/net48"
mono BatteryMonitor06.exe
