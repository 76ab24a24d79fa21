# Sourced by run-tests.sh and pelvetor.sh (build folder $B): builds and starts the stand-in SQL Server (stubs/SqlServer) on a free
# local port with the data file given ($1; created from src/Database when new) and exports PELVETOR_PORT.
iniciar_sqlserver() {
  dotnet build stubs/SqlServer/SqlServer.vbproj -c Release --artifacts-path $B/art -v q -nologo > $B/sqlserver-build.log 2>&1 \
    || { cat $B/sqlserver-build.log; return 1; }
  PELVETOR_PORT=$(python3 -c 'import socket; s=socket.socket(); s.bind(("127.0.0.1", 0)); print(s.getsockname()[1])')
  export PELVETOR_PORT
  dotnet $B/art/bin/SqlServer/release/SqlServer.dll "$PELVETOR_PORT" "$1" stubs/SqlServer/Database src/Database > $B/sqlserver.log 2>&1 &
  SQLSERVER_PID=$!
  for _ in $(seq 1 300); do
    grep -q "listening" $B/sqlserver.log && return 0
    kill -0 $SQLSERVER_PID 2>/dev/null || break
    sleep 0.2
  done
  cat $B/sqlserver.log; return 1
}
