#!/usr/bin/env bash
# Installs what is missing, builds everything, starts the demo site stand-in, runs every test, then stops the site it started.
set -euo pipefail
cd "$(dirname "$0")/.."
bash scripts/build.sh
pid=stubs/DemoSite/site.pid
rm -f "$pid"
bash scripts/start.sh site
trap 'if [ -f "$pid" ]; then kill "$(cat "$pid")"; rm -f "$pid"; fi' EXIT
export MONO_IOMAP=all TEMP=${TEMP:-/tmp}
log=$(mktemp)
set +e
xvfb-run -a mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/nunit.consolerunner/3.22.0/tools/nunit3-console.exe" --inprocess --noresult \
	tests/TelreTia.net.Tests/bin/Debug/net48/TelreTia.net.Tests.dll 003_VBDemo/tests/bin/Debug/net48/VBDemo.Tests.dll 2>&1 | tee "$log"
status=${PIPESTATUS[0]}
set -e
sed -n 's/.*Test Count: [0-9]*, Passed: \([0-9]*\), Failed: \([0-9]*\).*/\1 passed, \2 failed/p' "$log"
rm -f "$log"
exit "$status"
