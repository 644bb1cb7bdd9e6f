#!/bin/bash
# Builds QuariRa and its tests, then runs under Mono, in a mount namespace where /dev/ttyS0
# (this machine's console, which nothing may open) is /dev/null:
#   ./run.sh test    the tests, under Xvfb
#   ./run.sh start   the program, on $DISPLAY or else under Xvfb
set -e
cd "$(dirname "$0")"
dotnet build tests -nologo -v q
x=(xvfb-run -a)
case "$1" in
  test) cmd=(mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/net48/QuariRa.Tests.dll) ;;
  start) cmd=(mono src/bin/Debug/net48/QuariRa.exe); [ -z "$DISPLAY" ] || x=() ;;
  *) echo "usage: $0 test|start" >&2; exit 2 ;;
esac
exec unshare -m bash -c 'mount --make-rprivate / && mount --bind /dev/null /dev/ttyS0 && exec "$@"' - "${x[@]}" "${cmd[@]}"
