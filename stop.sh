#!/usr/bin/env bash
# Stops what ./start.sh started, by the process ids it kept in .run/pids.
cd "$(dirname "$0")"
[ -f .run/pids ] || exit 0
while read -r pid; do
    kill "$pid" 2>/dev/null || true
done < .run/pids
rm -f .run/pids
