#!/usr/bin/env bash
# The build-and-test command: installs what is missing, starts the servers on a freshly
# loaded database, builds, runs the tests under Mono in Xvfb and prints "N passed, N failed".
# Each test class runs in its own test host; a host that dies without a test failing (Mono
# 6.8 now and then aborts in its own heap while forms come and go) is run once more.
set -uo pipefail
ROOT=$(cd "$(dirname "$0")/.." && pwd)
cd "$ROOT"
bash tools/servers.sh --reset || exit 1
export LANG=es_ES.UTF-8
export PATH="$PATH:${WINDOWSAPP3_RUN:-/var/tmp/windowsapp3}/abrir"
dotnet build -nologo -v q tests/WindowsApp3.Tests.vbproj || exit 1
rm -rf tests/TestResults
count() { grep -o "$1=\"[0-9]*\"" "$2" 2>/dev/null | head -1 | tr -dc 0-9; }
passed=0; failed=0
for clase in $(grep -ho '^Public Class [A-Za-z_]*Tests' tests/*.vb | awk '{print $3}' | sort -u); do
  for intento in 1 2; do
    trx=tests/TestResults/$clase.trx
    rm -f "$trx"
    timeout 600 xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test tests/WindowsApp3.Tests.vbproj --no-build \
      --filter "FullyQualifiedName~WindowsApp3.Tests.$clase." \
      --logger "trx;LogFileName=$clase.trx" --logger "console;verbosity=normal"
    rc=$?
    p=$(count passed "$trx"); f=$(count failed "$trx")
    if [ $rc -eq 0 ] || [ "${f:-0}" != 0 ] || [ $intento = 2 ]; then break; fi
    echo "== $clase: the test host stopped (exit $rc) with no failed test; running it once more"
  done
  [ $rc -ne 0 ] && [ "${f:-0}" = 0 ] && f=1
  passed=$((passed + ${p:-0})); failed=$((failed + ${f:-0}))
done
echo "$passed passed, $failed failed"
[ $failed -eq 0 ]
