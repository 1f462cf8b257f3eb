#!/usr/bin/env bash
# Builds and starts InfraView under Mono (on $DISPLAY, or under Xvfb when there is none).
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
dotnet build "$root/src/InfraView.vbproj" -nologo -v q >/dev/null
exe="$root/src/bin/Debug/net48/InfraView.exe"
export MONO_IOMAP=all
if [ -n "${DISPLAY:-}" ]; then
  mono "$exe" "$@"
else
  xvfb-run -a -s "-screen 0 1600x1200x24" mono "$exe" "$@"
fi
