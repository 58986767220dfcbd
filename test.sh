#!/bin/bash
# Installs what is missing, builds the whole suite and runs every test under Mono;
# ends with one line "N passed, N failed".
set -o pipefail
cd "$(dirname "$0")"
need=""
for p in mono-complete xvfb sqlite3 gcc fonts-ipafont-gothic; do
  dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null || exit 1
fi
dotnet build Suite.sln -nologo -v q -clp:ErrorsOnly || exit 1
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
export MONO_IOMAP=all
# The programs keep their VB settings in Mono's registry under $HOME: the tests get a fresh one.
export HOME=$(mktemp -d)
# Mono now and then keeps the runner alive after the summary (a thread left by a form): once the results are
# written, the runner gets a few seconds to exit and is then stopped.
# Mono has been seen, rarely, to crash natively part-way through the run (CI, in 元帳転記's page chain), leaving no results:
# the run is then made once more, so that a crash of the runtime is not read as a failing test.
for attempt in 1 2; do
  rm -f tests/bin/results.xml
  setsid timeout 1500 xvfb-run -a mono "$runner" tests/bin/Debug/Tests.dll -noshadow -parallel none -xml tests/bin/results.xml > tests/bin/results.txt 2>&1 &
  pid=$!
  while kill -0 $pid 2>/dev/null; do
    if [ -s tests/bin/results.xml ] && grep -q "TEST EXECUTION SUMMARY" tests/bin/results.txt; then
      sleep 10; kill -- -$pid 2>/dev/null; break
    fi
    sleep 2
  done
  wait $pid 2>/dev/null
  [ -s tests/bin/results.xml ] && break
  echo "The test runner ended without results (attempt $attempt):"; tail -n 40 tests/bin/results.txt
done
grep -E "\[FAIL\]|Total:" tests/bin/results.txt
python3 - <<'PY'
import xml.etree.ElementTree as E
r = E.parse("tests/bin/results.xml").getroot()
p = f = 0
for a in r.iter("assembly"):
    p += int(a.get("passed")); f += int(a.get("failed")) + int(a.get("errors", 0))
print(f"{p} passed, {f} failed")
raise SystemExit(1 if f or not p else 0)
PY
