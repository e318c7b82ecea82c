#!/usr/bin/env bash
# Stops the SAT catalogue stand-in started by start.sh.
cd "$(dirname "$0")"
if [ -f catalogos.pid ]; then kill "$(cat catalogos.pid)" 2>/dev/null || true; rm -f catalogos.pid; fi
