#!/usr/bin/env bash
# Starts PELVETOR on the named screen (default FormArmazens), with the stand-in SQL Server on a free local port
# and its data file $B/pelvetor.db (created from src/Database when missing).
set -eu
cd "$(dirname "$0")"
export MONO_IOMAP=all
B=${PELVETOR_BUILD:-build}
mkdir -p $B
dotnet build src/PELVETOR.vbproj --artifacts-path $B/art -v q -nologo > $B/app-build.log 2>&1 \
  || { grep -E "error" $B/app-build.log | sort -u | head -50; exit 1; }
. scripts/sqlserver.sh
iniciar_sqlserver "$(realpath $B)/pelvetor.db"
trap 'kill $SQLSERVER_PID 2>/dev/null' EXIT
sed -i -E "s/127\.0\.0\.1,[0-9]+/127.0.0.1,$PELVETOR_PORT/g" $B/art/bin/PELVETOR/debug/PELVETOR.exe.config
mono $B/art/bin/PELVETOR/debug/PELVETOR.exe "${@:-FormArmazens}"
