#!/usr/bin/env bash
# The build-and-test command: installs what is missing, starts the servers on a freshly
# loaded database, builds, runs the tests under Mono in Xvfb, and prints "N passed, N failed".
set -uo pipefail
ROOT=$(cd "$(dirname "$0")/.." && pwd)
cd "$ROOT"
bash tools/servers.sh --reset || exit 1
export LANG=es_ES.UTF-8
dotnet build -nologo -v q tests/WindowsApp3.Tests.vbproj || exit 1
rm -rf tests/TestResults
xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test tests/WindowsApp3.Tests.vbproj --no-build \
  --logger "trx;LogFileName=resultado.trx" --logger "console;verbosity=normal"
rc=$?
trx=tests/TestResults/resultado.trx
if [ -f "$trx" ]; then
  passed=$(grep -o 'passed="[0-9]*"' "$trx" | head -1 | tr -dc 0-9)
  failed=$(grep -o 'failed="[0-9]*"' "$trx" | head -1 | tr -dc 0-9)
  echo "${passed:-0} passed, ${failed:-0} failed"
else
  echo "0 passed, 1 failed"
  rc=1
fi
exit $rc
