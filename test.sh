#!/usr/bin/env bash
# Builds both programs and their tests, and runs the tests under Mono in Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
# The PDF printer queue (cups-pdf): print preview and printing need an installed printer
pgrep -x cupsd >/dev/null || /usr/sbin/cupsd
for _ in $(seq 20); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.5; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
passed=0; failed=0
for part in 002_ShockAnalyzer 001_ShockAnalyzer; do
  dotnet build -nologo -v q "$part/tests/ShockAnalyzer.Tests.vbproj"
  # each part's tests keep their settings (Mono's registry and file dialogs) in a home of their own
  export HOME=$(mktemp -d)
  # a test left waiting on a modal dialog ends the run after 5 minutes; once the test process ends,
  # however it ends, the stand-ins it started (socat and mono, in timeout's process group) end with it
  out=$(mktemp)
  ( cd "$part/tests/bin/Debug/net48" && xvfb-run -a -s "-screen 0 1280x1024x24" \
      timeout -k 10 300 sh -c 'mono xunit.console.exe ShockAnalyzer.Tests.dll -noappdomain -verbose; pkill -9 -g 0 -x "socat|mono"' ) | tee "$out" || true
  total=$(sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "$out" | tail -1)
  [ -n "$total" ] || { echo "$part: the test run did not finish"; total="1 1 0 0"; }
  read -r t e f s <<<"$total"
  passed=$((passed + t - e - f - s)); failed=$((failed + e + f))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
