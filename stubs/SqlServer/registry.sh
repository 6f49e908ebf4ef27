#!/usr/bin/env bash
# Points a run at the SQL Server stand-in (stubs/SqlServer) through Mono's file registry: writes the
# key HKLM\SOFTWARE\ValraNia\DataBase (ServerName 127.0.0.1,PORT, Database ValraNia) in $MONO_REGISTRY_PATH,
# and HKLM\SOFTWARE\ValraNia\Archive for the archive service (database ValraNiaArchive),
# then lets the launcher's own --save-sql-login store the login in it (UserId, Password encrypted as
# the back office and the service read it). Login: BACKEND_SQL_USER / BACKEND_SQL_PASSWORD, by default
# sa / StandIn#1 (a password under 50 characters: the login file hands it on as plain text, which the
# launcher takes as it is). DATA is the launcher's data folder (its log). Build first (dotnet build Backend.slnx).
# Usage: MONO_REGISTRY_PATH=DIR bash stubs/SqlServer/registry.sh PORT DATA
set -eu
here=$(cd "$(dirname "$0")" && pwd)
port=${1:?usage: MONO_REGISTRY_PATH=DIR registry.sh PORT DATA}
data=${2:?usage: MONO_REGISTRY_PATH=DIR registry.sh PORT DATA}
key=${MONO_REGISTRY_PATH:?set MONO_REGISTRY_PATH to a registry folder of the run}/LocalMachine/software/valrania/database
mkdir -p "$key" "$data"
cat > "$key/values.xml" <<XML
<values>
<value name="ServerName" type="string">127.0.0.1,$port</value>
<value name="Database" type="string">ValraNia</value>
</values>
XML
login=$(mktemp)
trap 'rm -f "$login"' EXIT
printf '%s\n%s\n' "${BACKEND_SQL_USER:-sa}" "$(printf %s "${BACKEND_SQL_PASSWORD:-StandIn#1}" | base64 -w0)" > "$login"
MONO_IOMAP=all mono "$here/../../src/CTLauncher/bin/Debug/SelteToLauncher.exe" --save-sql-login "$login" --data-folder "$data"
# The archive service's key HKLM\SOFTWARE\ValraNia\Archive: the same server and login, database ValraNiaArchive.
arch="$key/../archive"
mkdir -p "$arch"
sed -e 's/>ValraNia</>ValraNiaArchive</' -e 's/name="UserId"/name="User_Id"/' \
    -e 's#</values>#<value name="AllowArchiving" type="string">True</value>\n</values>#' "$key/values.xml" > "$arch/values.xml"
