#!/usr/bin/env bash
# Starts the SQL Server stand-in (stubs/SqlServer: a stand-in for SQL Server, for running here) on
# 127.0.0.1,PORT with one SQLite file per database in DATA. A database not there yet is made from the
# project's schema: ValraNia and NMTest_ClientLog (the client-log tests' scratch database) from
# src/DAL/Schema, ValraNiaArchive from src/DAL/Schema/Archive. Login: BACKEND_SQL_USER / BACKEND_SQL_PASSWORD,
# by default sa / StandIn#1. Build first (dotnet build Backend.slnx).
# Usage: bash stubs/SqlServer/start.sh PORT DATA
set -eu
here=$(cd "$(dirname "$0")" && pwd)
schema=$(cd "$here/../.." && pwd)/src/DAL/Schema
port=${1:?usage: start.sh PORT DATA}
data=${2:?usage: start.sh PORT DATA}
mkdir -p "$data"
args=()
for db in ValraNia NMTest_ClientLog; do
  [ -f "$data/$db.db" ] && continue
  if [ -d "$schema" ]; then args+=(--load "$db=$schema"); else args+=(--create "$db"); fi
done
if [ ! -f "$data/ValraNiaArchive.db" ]; then
  if [ -d "$schema/Archive" ]; then args+=(--load "ValraNiaArchive=$schema/Archive"); else args+=(--create ValraNiaArchive); fi
fi
exec dotnet "$here/bin/Debug/SqlServer.dll" --port "$port" --data "$data" \
  --user "${BACKEND_SQL_USER:-sa}" --password "${BACKEND_SQL_PASSWORD:-StandIn#1}" ${args[@]+"${args[@]}"}
