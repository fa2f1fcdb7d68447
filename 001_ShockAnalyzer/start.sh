#!/usr/bin/env bash
# Starts part 001 from its data folder (on $DISPLAY, or in Xvfb when there is none), with the
# machine (the commsDLL stand-in, in the program) on port COM2: its port file is there meanwhile.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
dotnet build -nologo -v q "$here/src/ShockAnalyzer.vbproj"
cd "$here/data"
# The program's default save folder is C:\TMP\; under Mono it is the folder C:/TMP here
mkdir -p "C:/TMP"
export MONO_IOMAP=all
port=COM${MACHINE_PORT:-2}
[ -e "$port" ] || { : > "$port"; trap 'rm -f "$port"' EXIT; }
if [ -n "${DISPLAY:-}" ]; then
  mono "$here/src/bin/Debug/net48/ShockAnalyzer.exe" "$@"
else
  xvfb-run -a -s "-screen 0 1920x1200x24" mono "$here/src/bin/Debug/net48/ShockAnalyzer.exe" "$@"
fi
