#!/usr/bin/env bash
# The start command: starts the servers, builds, points the program's server setting at this
# machine and runs the program (its login window, Panelinicio) under Mono, on $DISPLAY or in Xvfb.
set -euo pipefail
ROOT=$(cd "$(dirname "$0")/.." && pwd)
cd "$ROOT"
bash tools/servers.sh
dotnet build -nologo -v q src/WindowsApp3.vbproj
bin=src/bin/Debug/net48
sed -i 's#<value>203\.0\.113\.10</value>#<value>127.0.0.1</value>#' "$bin/WindowsApp3.exe.config"
export LANG=es_ES.UTF-8
export PATH="$PATH:${WINDOWSAPP3_RUN:-/var/tmp/windowsapp3}/abrir"
if [ -n "${DISPLAY:-}" ]; then
  exec mono "$bin/WindowsApp3.exe"
else
  exec xvfb-run -a -s "-screen 0 1280x1024x24" mono "$bin/WindowsApp3.exe"
fi
