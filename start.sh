#!/usr/bin/env bash
# Builds the program and the stand-in for the programs it starts (stubs/ProgramStandIn, also put
# in place as the quick start), starts the stand-in for the vendor's feed server (stubs/feedserver,
# nginx on 127.0.0.1:8089), then the program under Mono; stops the feed server by its process id
# when the program closes.
set -u
cd "$(dirname "$0")"
dotnet build DALRETIX/src/DALRETIX.vbproj -nologo -v q || exit 1
dotnet build stubs/ProgramStandIn -nologo -v q || exit 1
mkdir -p DALRETIX/src/bin/Debug/net48/System
cp stubs/ProgramStandIn/bin/Debug/net48/ProgramStandIn.exe DALRETIX/src/bin/Debug/net48/System/DALRETIX_QuickStart.exe
nginx -p "$PWD/stubs/feedserver" -c nginx.conf &
FEEDSERVER=$!
export MONO_IOMAP=all
export ALLUSERSPROFILE="${ALLUSERSPROFILE:-$HOME/.dalretix}"
export http_proxy=http://127.0.0.1:8089
mkdir -p "$ALLUSERSPROFILE"
if [ -n "${DISPLAY:-}" ]; then
    mono DALRETIX/src/bin/Debug/net48/DALRETIX.exe
else
    xvfb-run -a mono DALRETIX/src/bin/Debug/net48/DALRETIX.exe
fi
kill "$FEEDSERVER"
