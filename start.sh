#!/usr/bin/env bash
# Starts the data web service stand-in and then the program (see README.md).
cd "$(dirname "$0")"
export MONO_IOMAP=all
mono stubs/AldeNorService/bin/Debug/net48/AldeNorService.exe 49700 AldeNorData &
service=$!
trap 'kill $service' EXIT
sleep 2
if [ -n "${DISPLAY:-}" ]; then
    mono GalderiaSAMWinWinApp/src/bin/Debug/net48/GaldeRiaSAM.exe
else
    xvfb-run -a mono GalderiaSAMWinWinApp/src/bin/Debug/net48/GaldeRiaSAM.exe
fi
