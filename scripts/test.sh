#!/usr/bin/env bash
# Builds everything and runs all tests (xunit under Mono, in Xvfb) against fresh stand-ins.
set -e
source "$(dirname "$0")/services.sh"
dotnet build "$ROOT/EltaLio.sln" -nologo -v q
start_services fresh
cd "$RUN"
runner=$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472)
set +e
xvfb-run -a mono "$runner/xunit.console.exe" "$ROOT/tests/EltaLio.Core.Tests/bin/Debug/net48/EltaLio.Core.Tests.dll" \
  -noappdomain -parallel none -xml "$RUN/logs/tests.xml" "$@"
rc=$?
python3 - "$RUN/logs/tests.xml" <<'PY'
import sys, xml.etree.ElementTree as ET
try: a = ET.parse(sys.argv[1]).getroot().find('assembly')
except Exception: a = None
p, f, s = (int(a.get(k)) for k in ('passed', 'failed', 'skipped')) if a is not None else (0, 1, 0)
line = f"{p} passed, {f} failed" + (f", {s} skipped" if s else "")
print(line); open(sys.argv[1][:-9] + 'summary.txt', 'w').write(line + '\n')
PY
exit $rc
