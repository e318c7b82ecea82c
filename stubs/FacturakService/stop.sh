#!/usr/bin/env bash
# Stops Facturak's web service started by start.sh.
cd "$(dirname "$0")/../../016_LORVAVEXMINETRASatelitesFacturak/FacturakServiceHost/bin/Debug" 2>/dev/null || exit 0
if [ -f FacturakServiceHost.pid ]; then kill "$(cat FacturakServiceHost.pid)" 2>/dev/null || true; rm -f FacturakServiceHost.pid; fi
