#!/usr/bin/env bash
# Starts the Scanning Station with the stand-ins: the stand-in Core's sample orders (CoreData beside
# the program), the stand-in reader on 127.0.0.1:5084 in this terminal (type a read as
# "<antenna> <EPC hex> <RSSI dBm>"; Ctrl-D stops the reader), and, where the station has no
# settings yet, settings that point the reader at this machine. Arguments go to the stand-in
# reader: [port] [activation key].
set -e
cd "$(dirname "$0")/.."
dotnet build src -nologo -v q
dotnet build stubs/StandInReader -nologo -v q
data="${XDG_DATA_HOME:-$HOME/.local/share}/CabineTrack"
mkdir -p "$data"
[ -f "$data/Syritec.ScanningStations.xml" ] || cp stubs/Syritec.ScanningStations.xml "$data/"
export MONO_EVENTLOG_TYPE="local:$data/EventLog"
mono src/bin/Debug/net48/SyritecScanningStations.exe &
mono stubs/StandInReader/bin/Debug/net48/StandInReader.exe "$@"
