#!/bin/sh
# Start command: builds FrontEndControl, lays the BrickOS stand-ins out in its output folder and
# starts it there under Mono. Their log, stubs.log, is written in that folder.
set -e
here=$(cd "$(dirname "$0")" && pwd)
dotnet build "$here/../src/FrontEndControl.vbproj" -c Release
run="$here/../src/bin/Release/net48"
sh "$here/layout.sh" "$run"
cd "$run"
exec mono FrontEndControl.exe
