#!/bin/sh
# Stand-in for a running AutoCAD/BricsCAD process: a copy of sleep named acad, which Mono's
# Process.GetProcessesByName("acad") finds. Runs until it is ended (Ctrl+C, or pkill -x acad).
dir=$(mktemp -d)
cp "$(command -v sleep)" "$dir/acad"
"$dir/acad" infinity &
pid=$!
trap 'kill $pid 2>/dev/null' INT TERM
wait $pid
wait $pid 2>/dev/null
rm -rf "$dir"
