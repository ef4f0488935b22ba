#!/bin/bash
# Installs what TELDAFEN needs from Debian (Mono with its Visual Basic runtime, Xvfb, Hangul fonts)
# and builds the program, the stand-ins and the tests.
set -e
cd "$(dirname "$0")"
apt-get update -qq
DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb fonts-nanum >/dev/null
dotnet build TELDAFEN.slnx -nologo -v quiet -clp:ErrorsOnly
