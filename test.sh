#!/bin/bash
# Installs and builds (setup.sh), then runs the tests under Xvfb against the stand-ins: a fresh
# database teldafen_test and the address look-up service, reached as the HTTP proxy.
set -e
cd "$(dirname "$0")"
bash setup.sh
stubs/db/db.sh teldafen_test
pkill -f IpLookup.exe || true
(cd stubs/IpLookup/bin/Debug/net48 && exec mono IpLookup.exe 8931 >/dev/null 2>&1) &
trap 'kill $! 2>/dev/null || true' EXIT
runner="$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
LANG=ko_KR.UTF-8 http_proxy=http://127.0.0.1:8931 \
    xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/net48/TELDAFEN.Tests.exe -noshadow -parallel none
