#!/usr/bin/env bash
# Stand-in for the SAT's catalogue service: serves on 127.0.0.1:8086 (the setting SatCatalogosUrl of the programs'
# .config) the catalogue files that it holds in catalogos/, one per catalogue of the CFDI, through Python's own HTTP
# file server. Idempotent: nothing is started when the port already answers.
set -euo pipefail
cd "$(dirname "$0")"
port=8086
if (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null; then exit 0; fi
nohup python3 -m http.server $port --bind 127.0.0.1 --directory catalogos >catalogos.log 2>&1 &
echo $! >catalogos.pid
for i in $(seq 1 100); do
  if (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null; then exit 0; fi
  kill -0 "$(cat catalogos.pid)" 2>/dev/null || { cat catalogos.log; exit 1; }
  sleep 0.2
done
echo "SAT catalogue stand-in did not start" >&2; exit 1
