#!/usr/bin/env bash
# Installs what the project needs, builds the solution and runs every test.
# ./build.sh [X.Tests ...] runs only the test projects named.
# Ends with a line "N passed, N failed"; exits non-zero on a failed build or test.
set -u
cd "$(dirname "$0")"
root=$(pwd)

# 1. Tools: Mono (runs the net48 programs and tests), Xvfb (windows), an SMTP sink for the mail tests.
need=""
command -v mono >/dev/null || need="$need mono-complete"
command -v xvfb-run >/dev/null || need="$need xvfb xauth"
/usr/bin/python3 -c 'import aiosmtpd' 2>/dev/null || need="$need python3-aiosmtpd"
if [ -n "$need" ]; then
  export DEBIAN_FRONTEND=noninteractive
  apt-get update -qq && apt-get install -y -qq $need >/dev/null || { echo "install failed:$need"; exit 1; }
fi

# 2. Build (NuGet restores the reference assemblies, xunit and the runner).
dotnet build Backend.slnx -nologo -v q -clp:ErrorsOnly || { echo "build failed"; echo "0 passed, 1 failed"; exit 1; }

# 3. Services the tests use, on this machine only.
run=$(mktemp -d /tmp/backend-run.XXXXXX)
export MONO_IOMAP=all
export MONO_REGISTRY_PATH="$run/registry"
pids=()
cleanup() { for p in "${pids[@]}"; do kill "$p" 2>/dev/null; done; }
trap cleanup EXIT
free_port() { /usr/bin/python3 -c 'import socket;s=socket.socket();s.bind(("127.0.0.1",0));print(s.getsockname()[1])'; }
sqlstub=stubs/SqlServer/bin/Debug/SqlServer.dll
if [ -f "$sqlstub" ]; then
  export BACKEND_SQL_PORT=$(free_port) BACKEND_SQL_USER=sa BACKEND_SQL_PASSWORD='StandIn#1'
  bash stubs/SqlServer/start.sh "$BACKEND_SQL_PORT" "$run/sqldata" > "$run/sqlserver.log" 2>&1 &
  pids+=($!)
  for i in $(seq 1 150); do grep -q "listening" "$run/sqlserver.log" && break; sleep 0.2; done
  grep -q "listening" "$run/sqlserver.log" || { echo "the SQL Server stand-in did not start:"; tail -20 "$run/sqlserver.log"; }
fi
export BACKEND_SMTP_PORT=$(free_port)
export BACKEND_SMTP_DIR="$run/mail"  # messages land in $BACKEND_SMTP_DIR/box/new
mkdir -p "$BACKEND_SMTP_DIR"
/usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:$BACKEND_SMTP_PORT -c aiosmtpd.handlers.Mailbox "$BACKEND_SMTP_DIR/box" > "$run/smtp.log" 2>&1 &
pids+=($!)

# 4. Tests: every test project under tests/, each in its own runner.
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe 2>/dev/null | head -1)
passed=0; failed=0
for proj in tests/*/*.Tests.vbproj; do
  [ -f "$proj" ] || continue
  name=$(basename "$proj" .vbproj)
  dll=$(ls "$(dirname "$proj")"/bin/Debug/"$name".dll 2>/dev/null | head -1)
  grep -q "$name" Backend.slnx || continue
  [ $# -gt 0 ] && [[ " $* " != *" $name "* ]] && continue
  if [ -z "$dll" ] || [ -z "$runner" ]; then echo "$name: not built"; failed=$((failed+1)); continue; fi
  out=$(cd "$(dirname "$dll")" && timeout 900 xvfb-run -a mono "$runner" "$(basename "$dll")" -noshadow -noappdomain -verbose 2>&1)
  echo "$out" | grep -E "\[FAIL\]|Total:" | sed "s/^/$name: /"
  echo "$out" | grep -q "\[FAIL\]" && echo "$out" | grep -A12 "\[FAIL\]" | head -60
  line=$(echo "$out" | grep -E "Total: [0-9]+" | tail -1)
  if [ -z "$line" ]; then echo "$out" | tail -20; echo "$name: the runner did not finish"; failed=$((failed+1)); continue; fi
  t=$(echo "$line" | sed -E 's/.*Total: ([0-9]+).*/\1/'); e=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
  f=$(echo "$line" | sed -E 's/.*Failed: ([0-9]+).*/\1/'); s=$(echo "$line" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
  passed=$((passed + t - f - s)); failed=$((failed + f + e))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
