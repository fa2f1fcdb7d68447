#!/usr/bin/env bash
# Starts part 002 from its data folder (on $DISPLAY, or in Xvfb when there is none), with the dyno
# stand-in (stubs/dyno) on port COM2 through a socat pseudo-terminal pair; both stop with it.
# Act on the dyno while it runs with: echo "load 10" > 002_ShockAnalyzer/data/dyno.in (see README).
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
dotnet build -nologo -v q "$here/src/ShockAnalyzer.vbproj"
dotnet build -nologo -v q "$here/../stubs/dyno/dyno.vbproj"
cd "$here/data"
# The program's default save folder is C:\TMP\; under Mono it is the folder C:/TMP here
mkdir -p "C:/TMP"
export MONO_IOMAP=all
port=COM${DYNO_PORT:-2}
[ -p dyno.in ] || mkfifo dyno.in
socat pty,raw,echo=0,link="$port",ignoreeof pty,raw,echo=0,link=dyno,ignoreeof & socat_pid=$!
trap 'kill $socat_pid 2>/dev/null; rm -f dyno.in' EXIT
while [ ! -e dyno ] || [ ! -e "$port" ]; do sleep 0.1; done
exec 3>"$port"  # kept open (never read) so that socat goes on when the program closes its port
mono "$here/../stubs/dyno/bin/Debug/net48/dyno.exe" dyno control=dyno.in &
if [ -n "${DISPLAY:-}" ]; then
  mono "$here/src/bin/Debug/net48/ShockAnalyzer.exe" "$@"
else
  xvfb-run -a -s "-screen 0 1920x1200x24" mono "$here/src/bin/Debug/net48/ShockAnalyzer.exe" "$@"
fi
