#!/usr/bin/env bash
# Starts Facturak's own web service (FacturakService.svc, self-hosted by 016's FacturakServiceHost; not a stand-in)
# on 127.0.0.1:8085, the address of its App.config; builds it if needed. Idempotent. Pid and log beside the program.
set -euo pipefail
cd "$(dirname "$0")/../../016_LORVAVEXMINETRASatelitesFacturak/FacturakServiceHost"
out=bin/Debug; pid=$out/FacturakServiceHost.pid
if [ -f "$pid" ] && kill -0 "$(cat "$pid")" 2>/dev/null; then exit 0; fi
[ -f "$out/FacturakServiceHost.exe" ] || env -u BUILD_SLOT dotnet build FacturakServiceHost.vbproj -nologo -v:q >/dev/null
cd "$out"
LANG=es_MX.UTF-8 nohup mono FacturakServiceHost.exe >FacturakServiceHost.log 2>&1 &
echo $! >FacturakServiceHost.pid
for i in $(seq 1 100); do
  if (exec 3<>/dev/tcp/127.0.0.1/8085) 2>/dev/null; then exit 0; fi
  kill -0 "$(cat FacturakServiceHost.pid)" 2>/dev/null || { cat FacturakServiceHost.log; exit 1; }
  sleep 0.2
done
echo "FacturakService did not start" >&2; exit 1
