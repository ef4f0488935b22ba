#!/bin/bash
# Installs and builds (setup.sh), then runs the tests on a display of its own (Xvfb picks a free
# number) against the stand-ins: a fresh database teldafen_test and the address look-up service,
# reached as the HTTP proxy.
set -e
cd "$(dirname "$0")"
bash setup.sh
stubs/db/db.sh teldafen_test
pkill -f IpLookup.exe || true
(cd stubs/IpLookup/bin/Debug/net48 && exec mono IpLookup.exe 8931 >/dev/null 2>&1) &
lookup=$!
exec 3< <(exec Xvfb -displayfd 1 -nolisten tcp -screen 0 1280x1024x24)
xvfb=$!
trap 'kill $lookup $xvfb 2>/dev/null || true' EXIT
read -r display <&3 || true
[ -n "$display" ] || { echo "Xvfb did not start" >&2; exit 1; }
runner="$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
DISPLAY=:$display LANG=ko_KR.UTF-8 http_proxy=http://127.0.0.1:8931 \
    mono "$runner" tests/bin/Debug/net48/TELDAFEN.Tests.exe -noshadow -parallel none
