#!/usr/bin/env bash
# Stand-in for the LED controller (a device), not the device itself. Starts a pseudo-terminal whose
# program end is linked at $LED_PORT (default /dev/ttyUSB0, a name Mono lists as a serial port);
# its device end appends every line it receives to $LED_LOG (default /tmp/led-controller.log) and
# sends the line back. Starts Xvfb too when DISPLAY is unset, runs the command it is given with the
# modem-control library preloaded, then stops what it started and exits with the command's status.
# Usage: stubs/led-controller/run.sh COMMAND [ARGS...]
set -u
here=$(cd "$(dirname "$0")" && pwd)
export LED_PORT=${LED_PORT:-/dev/ttyUSB0} LED_LOG=${LED_LOG:-/tmp/led-controller.log}
work=$(mktemp -d)
pids=()
stop() { kill "${pids[@]}" 2>/dev/null; wait 2>/dev/null; rm -rf "$work"; }
trap stop EXIT
gcc -shared -fPIC -O2 -o "$work/modem_ioctl.so" "$here/modem_ioctl.c" -ldl || exit 1
touch "$LED_LOG"
socat pty,raw,echo=0,link="$LED_PORT" SYSTEM:"tee -a '$LED_LOG'" &
pids+=($!)
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -screen 0 1024x768x24 -nolisten tcp &
  pids+=($!)
  export DISPLAY=:99
fi
for _ in $(seq 50); do
  [ -e "$LED_PORT" ] && { [ "$DISPLAY" != :99 ] || [ -e /tmp/.X11-unix/X99 ]; } && break
  sleep 0.1
done
LD_PRELOAD="$work/modem_ioctl.so" "$@"
