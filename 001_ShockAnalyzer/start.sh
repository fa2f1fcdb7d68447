#!/usr/bin/env bash
# Starts part 001 from its data folder (on $DISPLAY, or in Xvfb when there is none).
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
dotnet build -nologo -v q "$here/src/ShockAnalyzer.vbproj"
cd "$here/data"
# The program's default save folder is C:\TMP\; under Mono it is the folder C:/TMP here
mkdir -p "C:/TMP"
export MONO_IOMAP=all
if [ -n "${DISPLAY:-}" ]; then
  exec mono "$here/src/bin/Debug/net48/ShockAnalyzer.exe" "$@"
else
  exec xvfb-run -a -s "-screen 0 1280x1024x24" mono "$here/src/bin/Debug/net48/ShockAnalyzer.exe" "$@"
fi
