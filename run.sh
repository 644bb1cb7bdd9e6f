#!/bin/bash
# Builds QuariRa, its tests and the hub stand-in of stubs/, then runs under Mono, in a mount
# namespace where /dev/ttyS0 (this machine's console, which nothing may open) is /dev/null and
# with stubs/modemlines.c preloaded, so that Mono's SerialPort opens the stand-in's pty:
#   ./run.sh test    the tests, under Xvfb
#   ./run.sh start   the stand-in on /dev/ttyUSB0 with the sample card of stubs/card, then the
#                    program, on $DISPLAY or else under Xvfb
set -e
cd "$(dirname "$0")"
case "$1" in test|start) ;; *) echo "usage: $0 test|start" >&2; exit 2 ;; esac
if [ -z "$QUARIRA_NAMESPACE" ]; then
  dotnet build tests -nologo -v q
  gcc -shared -fPIC -o stubs/bin/modemlines.so stubs/modemlines.c -ldl
  QUARIRA_NAMESPACE=1 exec unshare -m "$0" "$@"
fi
mount --make-rprivate /
mount --bind /dev/null /dev/ttyS0
export LD_PRELOAD=$PWD/stubs/bin/modemlines.so
if [ "$1" = test ]; then
  packages=$(dotnet nuget locals global-packages -l | sed -n 's/^global-packages: //p')
  exec xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/net48/QuariRa.Tests.dll
fi
socat pty,raw,echo=0,link=/dev/ttyUSB0 EXEC:"mono stubs/bin/Debug/net48/Hub.exe stubs/card" &
trap "kill $!" EXIT
xvfb=(xvfb-run -a); [ -z "$DISPLAY" ] || xvfb=()
"${xvfb[@]}" mono src/bin/Debug/net48/QuariRa.exe
