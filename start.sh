#!/bin/sh
# Builds the program and starts it from <root>/C:/TORTERIOAcadAppsBaseNET/JalvoDor/TORTERIO.exe.
# The folder named C: stands in for the Windows drive. Usage: ./start.sh [root]  (default: run/)
set -e
here=$(cd "$(dirname "$0")" && pwd)
root=$(mkdir -p "${1:-$here/run}" && cd "${1:-$here/run}" && pwd)
base="$root/C:/TORTERIOAcadAppsBaseNET"

dotnet build "$here/src/TORTERIO.vbproj" -c Release -o "$base/JalvoDor" -v q -nologo
mkdir -p "$base/TORTERIO_Update"
cp "$here/stubs/TORTERIO_Update.exe" "$base/TORTERIO_Update/"

cd "$base/JalvoDor"
export MONO_IOMAP=all MONO_TRACE_LISTENER=Console.Error
if [ -n "$DISPLAY" ]; then exec mono TORTERIO.exe; else exec xvfb-run -a mono TORTERIO.exe; fi
