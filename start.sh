#!/usr/bin/env bash
# README's start command: builds Live Display and starts it in a Greek locale with the stand-ins
# in stubs/: the LED sign behind the FTDI library (folder FTDI_SIGN, ./sign unless set) and the
# feed servers (the proxy on 127.0.0.1:FEED_PORT, 8089 unless set). With no desktop (no DISPLAY)
# it starts Xvfb on :99 with openbox, the window manager that FrmPreview's placing needs.
set -e
cd "$(dirname "$0")"
dotnet build src/LiveDisplay.vbproj -nologo -v q
gcc -shared -fPIC -o stubs/ftd2xx/libftd2xx.so stubs/ftd2xx/ftd2xx.c
export FTDI_SIGN=${FTDI_SIGN:-$PWD/sign} FEED_PORT=${FEED_PORT:-8089}
export http_proxy=http://127.0.0.1:$FEED_PORT LD_LIBRARY_PATH=$PWD/stubs/ftd2xx LANG=el_GR.UTF-8
mkdir -p "$FTDI_SIGN"
trap 'kill $(jobs -p) 2>/dev/null' EXIT
python3 stubs/feeds/proxy.py "$FEED_PORT" 2>/dev/null &
if [ -z "$DISPLAY" ]; then
  export DISPLAY=:99
  Xvfb :99 -screen 0 1280x1024x24 &
  sleep 1
  openbox &
fi
mono src/bin/Debug/net48/LiveDisplay.exe
