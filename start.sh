#!/bin/bash
# Starts TELDAFEN on the current display against the stand-ins: the database, made afresh with its
# sample (user demo, password demo1234), the address look-up service as the HTTP proxy, and the four
# database settings stored by the settings dialog's own code. Run setup.sh once first.
# TELDAFEN_SERVER sets the server setting (127.0.0.1 if unset; 12345678 is looked up as 127.0.0.1).
set -e
cd "$(dirname "$0")"
stubs/db/db.sh teldafen sample
pkill -f IpLookup.exe || true
(cd stubs/IpLookup/bin/Debug/net48 && exec mono IpLookup.exe 8931 >/dev/null 2>&1) &
trap 'kill $! 2>/dev/null || true' EXIT
export LANG=ko_KR.UTF-8 http_proxy=http://127.0.0.1:8931
mono tools/SeedSettings/bin/Debug/net48/SeedSettings.exe "${TELDAFEN_SERVER:-127.0.0.1}" teldafen teldafen teldafen
cd src/bin/Debug/net48 && mono TELDAFEN.exe
