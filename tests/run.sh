#!/usr/bin/env bash
# Builds the whole solution, starts the SQL Server stand-in (stubs/) and runs the tests under Mono
# (with Xvfb for the forms).
# Usage, from the repository root: bash tests/run.sh
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build ELVEDOR.sln -nologo -v:q
export MONO_IOMAP=all
# The station runs in Argentine Spanish (dates day-first), as README starts it.
export LANG=es_AR.UTF-8
unset LC_ALL
# Start the stand-in unless one is already running; stop it at the end only if this run started it.
STOP=
if (exec 3<>/dev/tcp/127.0.0.1/${STANDIN_PORT:-14330}) 2>/dev/null; then STOP=: ; else bash stubs/start-sqlserver-standin.sh; fi
trap '$STOP bash stubs/stop-sqlserver-standin.sh >/dev/null 2>&1 || true' EXIT
if [ -z "${DISPLAY:-}" ]; then
  DISPLAY_NUM=100
  while [ -e /tmp/.X$DISPLAY_NUM-lock ]; do DISPLAY_NUM=$((DISPLAY_NUM + 1)); done
  Xvfb :$DISPLAY_NUM -screen 0 1280x1024x24 >/dev/null 2>&1 &
  XVFB_PID=$!
  trap 'kill $XVFB_PID 2>/dev/null || true; $STOP bash stubs/stop-sqlserver-standin.sh >/dev/null 2>&1 || true' EXIT
  export DISPLAY=:$DISPLAY_NUM
  # The forms need the display up before the first test.
  for i in $(seq 100); do [ -e /tmp/.X11-unix/X$DISPLAY_NUM ] && break; sleep 0.1; done
fi
RUNNER=$(ls -d "${NUGET_PACKAGES:-${HOME:-/root}/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48)/xunit.console.exe
status=0
for dll in tests/*/bin/Debug/net48/*.Tests.dll tests/Tests/bin/Debug/net48/Tests.dll; do
  [ -f "$dll" ] || continue
  rm -f "${dll%.dll}.xml"
  timeout 1800 mono "$RUNNER" "$dll" -noshadow -xml "${dll%.dll}.xml" || status=1
  if [ ! -s "${dll%.dll}.xml" ]; then
    # Mono's runner can stop before it writes any result (a crash in a finalizer): run it once more.
    echo "The test runner stopped without results; running it once more."
    status=0
    timeout 1800 mono "$RUNNER" "$dll" -noshadow -xml "${dll%.dll}.xml" || status=1
  fi
done
# The closing line: totals over every test assembly.
python3 - tests <<'PY'
import glob, sys, xml.etree.ElementTree as ET
p = f = s = 0
for x in glob.glob(sys.argv[1] + "/*/bin/Debug/net48/*.xml"):
    try:
        for a in ET.parse(x).getroot().iter("assembly"):
            p += int(a.get("passed", 0)); f += int(a.get("failed", 0)) + int(a.get("errors", 0)); s += int(a.get("skipped", 0))
    except ET.ParseError:
        pass
print(f"{p} passed, {f} failed, {s} skipped")
PY
exit $status
