#!/bin/bash
# Installs what is missing (Debian packages), builds the program, the board stand-in and the
# tests, and runs all tests under Mono and Xvfb.
set -e
cd "$(dirname "$0")"
PKGS="mono-runtime libmono-system-windows-forms4.0-cil mono-devel xvfb xauth socat"
if ! dpkg -s $PKGS > /dev/null 2>&1; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $PKGS > /dev/null
fi
dotnet build tests/Tests.vbproj -nologo -v q
. ./serial-config.sh
PACKAGES=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
cd tests/bin/Debug/net48
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$PACKAGES/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" Tests.dll "$@"
