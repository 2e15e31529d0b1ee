#!/bin/sh
# Stand-in for the Cassini web server service's stop program: ends the servers that start.sh
# began on CASSINI_PORT, and only those.
run=${TMPDIR:-/tmp}/cassini-${CASSINI_PORT:-8088}
[ -f "$run/pids" ] || exit 0
for pid in $(cat "$run/pids"); do
  kill "$pid" 2>/dev/null
  while kill -0 "$pid" 2>/dev/null; do sleep 0.1; done
done
rm -f "$run/pids"
