# Starts and stops the stand-ins (see README): the SQL Server stand-in on 127.0.0.1:14330 and the
# SAP stand-in on port 18001, which posts its replies to the program's listener on port 8001.
# Source it from the project root, then call start_services and stop_services.
STUBS_OUT="${TMPDIR:-/tmp}/rfid-stubs"

wait_for() { # log file, text that says the stand-in listens
    for _ in $(seq 150); do grep -q "$2" "$1" && return 0; sleep 0.2; done
    cat "$1"; return 1
}

start_services() {
    mkdir -p "$STUBS_OUT"
    dotnet build stubs/TdsStandIn/TdsStandIn.vbproj -c Release -nologo -v q -o "$STUBS_OUT/tds"
    dotnet build stubs/SapStandIn/SapStandIn.vbproj -c Release -nologo -v q -o "$STUBS_OUT/sap"
    dotnet "$STUBS_OUT/tds/TdsStandIn.dll" 14330 src/Database/RFIDLive.sql stubs/TdsStandIn/seed.sql > "$STUBS_OUT/tds.log" 2>&1 &
    TDS_PID=$!
    dotnet "$STUBS_OUT/sap/SapStandIn.dll" 18001 "${SAP_THROUGHPUT_LEVEL:-5}" http://127.0.0.1:8001/ > "$STUBS_OUT/sap.log" 2>&1 &
    SAP_PID=$!
    wait_for "$STUBS_OUT/tds.log" listening && wait_for "$STUBS_OUT/sap.log" listening
}

stop_services() {
    kill "${TDS_PID:-}" "${SAP_PID:-}" 2>/dev/null || true
}
