#!/usr/bin/env bash
# Starts MilaVio as a user on this machine would: builds it with its stand-ins when needed, gives
# it four pty serial ports (/dev/ttyUSB90 to 93, with the upper-case /DEV/TTYUSB9n links that its
# COM window opens), puts a PMS7003 sensor stand-in on each, and starts the program through the
# serial-driver stand-in from the program's own folder. Everything stops when the program closes.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
app=$here/stubs/SerialDriver/bin/Debug/net48
sensor=$here/stubs/Sensor/bin/Debug/net48/Sensor.exe
shell=$here/stubs/Shell/bin
dotnet build "$here/stubs/SerialDriver/SerialDriver.vbproj" -nologo -v q
dotnet build "$here/stubs/Sensor/Sensor.vbproj" -nologo -v q
mkdir -p "$shell"
for lib in user32 Shell32; do gcc -shared -fPIC -o "$shell/lib$lib.so" "$here/stubs/Shell/shell.c"; done

run=$(mktemp -d)
pids=()
cleanup() {
    kill "${pids[@]}" 2>/dev/null || true
    for n in 0 1 2 3; do rm -f "/DEV/TTYUSB9$n"; done
    rm -rf "$run"
}
trap cleanup EXIT
mkdir -p /DEV
# Sensor n+1 is meant for /dev/ttyUSB9n; each sends its two frames in turn, one every 800 ms.
readings=(
    "8,12,18,8,12,18,1500,450,90,12,3,1 9,14,20,9,14,20,1600,480,95,13,3,1"
    "20,38,52,20,38,52,3000,900,200,30,8,2 22,40,60,22,40,60,3100,950,210,32,9,2"
    "45,70,95,45,70,95,6000,1800,400,60,15,4 50,80,110,50,80,110,6500,1900,420,64,16,5"
    "2,4,6,2,4,6,500,150,30,4,1,0 3,5,7,3,5,7,520,160,32,4,1,0"
)
for n in 0 1 2 3; do
    socat "pty,raw,echo=0,link=/dev/ttyUSB9$n" "pty,raw,echo=0,link=$run/sensor$n" &
    pids+=($!)
done
for n in 0 1 2 3; do
    while [ ! -e "/dev/ttyUSB9$n" ] || [ ! -e "$run/sensor$n" ]; do sleep 0.1; done
    ln -sf "/dev/ttyUSB9$n" "/DEV/TTYUSB9$n"
    # shellcheck disable=SC2086
    mono "$sensor" "$run/sensor$n" 800 ${readings[$n]} &
    pids+=($!)
done

cd "$app"
export MONO_IOMAP=all LD_LIBRARY_PATH=$shell${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}
if [ -n "${DISPLAY:-}" ]; then
    mono SerialDriver.exe
else
    xvfb-run -a -s "-screen 0 1400x900x24" mono SerialDriver.exe
fi
