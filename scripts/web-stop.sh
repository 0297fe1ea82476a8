#!/bin/bash
# Stops the web host that scripts/web-start.sh started, by the process ids it wrote to run/.
cd "$(dirname "$0")/.."
for name in nginx fastcgi; do
  if [ -f run/$name.pid ]; then
    kill "$(cat run/$name.pid)" 2>/dev/null || true
    rm -f run/$name.pid
  fi
done
