#!/usr/bin/env bash
# Starts ShockAnalyzer under Mono (building it first), in its own Xvfb when there is no DISPLAY.
set -e
cd "$(dirname "$0")"
dotnet build src -nologo -v q
if [ -z "$DISPLAY" ]; then
  Xvfb :98 -screen 0 1280x1024x24 >/dev/null 2>&1 & trap "kill $!" EXIT
  export DISPLAY=:98
  sleep 1
fi
MONO_IOMAP=all mono src/bin/Debug/net48/ShockAnalyzer.exe "$@"
