#!/bin/sh
# Stands in for the board's serial cable. Runs a command under a Mono config that lets
# SerialPort open a pseudo-terminal (DTR/RTS cannot be set on one). With --board it first
# builds the board's stand-in (stubs/board), makes a pty pair whose program end is linked as
# a free /dev/ttyUSB<n>, starts the board on the other end, and ends both when the command ends.
# Usage: stubs/serial-line.sh [--board] COMMAND [ARGS...]
set -e
here=$(cd "$(dirname "$0")" && pwd)
MONO_CONFIG=$(mktemp)
export MONO_CONFIG
sed 's#</configuration>#<dllmap dll="MonoPosixHelper"><dllentry dll="libMonoPosixHelper.so" name="set_signal" target="isatty"/></dllmap>\n&#' /etc/mono/config >"$MONO_CONFIG"
trap exit INT TERM
trap 'kill $board $line 2>/dev/null || :; rm -f "$MONO_CONFIG" "$far"' EXIT
if [ "$1" = --board ]; then
  shift
  dotnet build "$here/board" -nologo -v q >/dev/null
  n=0
  while [ -e /dev/ttyUSB$n ]; do n=$((n + 1)); done
  far=$(mktemp -u)
  socat pty,raw,echo=0,link=/dev/ttyUSB$n pty,raw,echo=0,link="$far" &
  line=$!
  while [ ! -e "$far" ]; do sleep 0.1; done
  mono "$here/board/bin/Debug/net48/board.exe" "$far" &
  board=$!
fi
"$@"
