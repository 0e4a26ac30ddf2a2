#!/bin/bash
# Starts the program against the programmer-board stand-in (stubs/) on a virtual serial pair.
# Run test.sh once first (it installs Mono, Xvfb and socat). Type the printed port path into the
# main window and open it.
set -e
cd "$(dirname "$0")"
dotnet build src/FXTH87ProgramV212.vbproj -nologo -v q > /dev/null
dotnet build stubs/SP37Board.vbproj -nologo -v q > /dev/null
RUN=$(mktemp -d)
. ./serial-config.sh
socat pty,raw,echo=0,link="$RUN/board" pty,raw,echo=0,link="$RUN/port" &
trap 'kill $(jobs -p) 2>/dev/null' EXIT
sleep 1
mono stubs/bin/Debug/net48/SP37Board.exe "$RUN/board" &
echo "Serial port to type into the main window: $RUN/port"
APP="mono src/bin/Debug/net48/FXTH87ProgramV212.exe"
if [ -n "$DISPLAY" ]; then $APP; else xvfb-run -a -s "-screen 0 1280x1024x24" $APP; fi
