#!/usr/bin/env bash
# Builds the program when needed, lays out a run folder as its installer would (the install
# directory that the program changes into is one folder name on Linux), starts the stand-ins and
# runs the program under mono, inside Xvfb where no display is set.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/RFIDLabelGenerator.vbproj -c Release -nologo -v q
mkdir -p run/'C:\!RenleTro\R1179\RFID Label Generator\'
cp src/bin/Release/net48/RFIDLabelGenerator.exe run/
# The settings that point the program at the stand-ins are the tests' settings.
cp tests/App.config run/RFIDLabelGenerator.exe.config
. stubs/services.sh
start_services
trap stop_services EXIT
cd run
if [ -n "${DISPLAY:-}" ]; then
    mono RFIDLabelGenerator.exe "$@"
else
    xvfb-run -a -s "-screen 0 1024x768x24" mono RFIDLabelGenerator.exe "$@"
fi
