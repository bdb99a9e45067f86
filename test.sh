#!/usr/bin/env bash
# Builds the program, its native stand-ins and the tests, then runs the tests under Mono inside
# Xvfb, with settings kept in a fresh HOME so runs don't share state.
set -e
cd "$(dirname "$0")"
dotnet build tests/ShockAnalyzer.Tests -nologo -v q
out=tests/ShockAnalyzer.Tests/bin/Debug/net48
export HOME=$(mktemp -d) MONO_IOMAP=all
export TMPDIR=$HOME/tmp
mkdir -p "$TMPDIR"
# The host's printer: CUPS with a CUPS-PDF queue as the default (README, "Printing").
{ lpstat -r | grep -q "scheduler is running" || cupsd
  lpstat -d | grep -q ": PDF$" || { lpadmin -p PDF -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd -E && lpadmin -d PDF; }
} 2>/dev/null || echo "no CUPS-PDF printer: print tests will fail" >&2
if [ -z "$DISPLAY" ]; then
  Xvfb :97 -screen 0 1280x1024x24 >/dev/null 2>&1 & xvfb=$!
  trap 'kill $xvfb' EXIT
  export DISPLAY=:97
  sleep 1
fi
cd "$out"
set +e
mono xunit.console.exe ShockAnalyzer.Tests.dll -noappdomain -parallel none "$@" | tee "$HOME/xunit.log"
# The runner's summary decides: Mono now and then throws from its timer thread while the process
# shuts down, after the summary, which would otherwise turn a passing run into a failed one.
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "$HOME/xunit.log" |
  { read t e f s || exit 1; echo "$((t - e - f - s)) passed, $((e + f)) failed, $s skipped"; [ $((e + f)) -eq 0 ]; }
