#!/usr/bin/env bash
# Ends the servers that start.sh started, by their pids.
cd "$(dirname "$0")"
for pid in run/nginx.pid run/mono.pid; do
  [ -f $pid ] && kill "$(cat $pid)" 2>/dev/null
  rm -f $pid
done
exit 0
