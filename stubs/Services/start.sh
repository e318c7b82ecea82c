#!/usr/bin/env bash
# Starts the outside-service stand-ins on 127.0.0.1 (see README.md); builds them first if needed. Idempotent.
set -euo pipefail
cd "$(dirname "$0")"
state=state; mkdir -p "$state"
if [ -f "$state/services.pid" ] && kill -0 "$(cat "$state/services.pid")" 2>/dev/null; then exit 0; fi
exe=bin/Debug/FacturakServices.exe
dotnet build Services.csproj -nologo -v:q >/dev/null
nohup mono "$exe" "$state" 8081 8082 8083 8084 2525 >"$state/services.log" 2>&1 &
echo $! >"$state/services.pid"
for i in $(seq 1 100); do
  if (exec 3<>/dev/tcp/127.0.0.1/8082) 2>/dev/null && (exec 3<>/dev/tcp/127.0.0.1/2525) 2>/dev/null; then exit 0; fi
  kill -0 "$(cat "$state/services.pid")" 2>/dev/null || { cat "$state/services.log"; exit 1; }
  sleep 0.2
done
echo "stand-in services did not start" >&2; exit 1
