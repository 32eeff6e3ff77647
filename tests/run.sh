#!/usr/bin/env bash
# Builds the program and the tests, runs the tests under Mono and Xvfb, and prints "N passed, N failed".
# Each test class runs in a process of its own: the program keeps its catalogue, modes and forms in
# module state, as one run of the program does.
set -eu
cd "$(dirname "$0")"
dotnet build QuataBex.Tests.vbproj -nologo -v q
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
rm -rf bin/results && mkdir -p bin/results
for class in $(sed -n 's/^Public Class \([A-Za-z0-9]*Tests\)\s*$/\1/p' *.vb); do
    MONO_IOMAP=all timeout 600 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" bin/Debug/net48/QuataBex.Tests.dll \
        -noshadow -parallel none -class "QuataBex.Tests.$class" -xml "bin/results/$class.xml" || true
    # A class whose process ended early (the program's fatal error handler ends it) leaves no result file.
    [ -s "bin/results/$class.xml" ] || echo "no result" > "bin/results/$class.xml"
done
python3 - <<'PY'
import glob, sys, xml.etree.ElementTree as ET
p = f = 0
for name in glob.glob("bin/results/*.xml"):
    try:
        a = list(ET.parse(name).getroot().iter("assembly"))
    except Exception:
        a = []
    if not a:
        print(name, "has no result"); f += 1
    p += sum(int(x.get("passed", 0)) for x in a); f += sum(int(x.get("failed", 0)) + int(x.get("errors", 0) or 0) for x in a)
print(f"{p} passed, {f} failed")
sys.exit(1 if f or not p else 0)
PY
