#!/usr/bin/env bash
# Builds the program and the tests, runs the tests under Mono and Xvfb, and prints "N passed, N failed".
set -eu
cd "$(dirname "$0")"
dotnet build QuataBex.Tests.vbproj -nologo -v q
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
rm -f bin/result.xml
MONO_IOMAP=all timeout 1200 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" bin/Debug/net48/QuataBex.Tests.dll -noshadow -parallel none -xml bin/result.xml || true
python3 - <<'PY'
import sys, xml.etree.ElementTree as ET
try:
    r = ET.parse("bin/result.xml").getroot()
except Exception as e:
    print("0 passed, 1 failed"); sys.exit(1)
a = [x for x in r.iter("assembly")]
p = sum(int(x.get("passed", 0)) for x in a); f = sum(int(x.get("failed", 0)) + int(x.get("errors", 0) or 0) for x in a)
print(f"{p} passed, {f} failed")
sys.exit(1 if f or not p else 0)
PY
