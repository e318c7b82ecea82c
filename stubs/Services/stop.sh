#!/usr/bin/env bash
# Stops the outside-service stand-ins started by start.sh.
cd "$(dirname "$0")"
if [ -f state/services.pid ]; then kill "$(cat state/services.pid)" 2>/dev/null || true; rm -f state/services.pid; fi
