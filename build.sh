#!/bin/bash
# Builds the tree grid, the add-in, the stand-ins and the tests, then runs every test under Mono with Xvfb.
# Prints a closing line "N passed, N failed"; exits non-zero when a build or a test fails.
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all
tests=()
for proj in 001_TreeGridViewVirtual/tests/TreeGridViewVirtual.Tests.csproj 002_MultiLang/tests/MultiLang.Tests.vbproj; do
    [ -f "$proj" ] || continue
    dotnet build "$proj" -nologo -v q -clp:ErrorsOnly
    name=$(basename "$proj"); name=${name%.*}
    tests+=("$(dirname "$proj")/bin/Debug/net48/$name.dll")
done
for proj in stubs/VisualStudioHost/VisualStudioHost.vbproj stubs/TranslatorServer/TranslatorServer.vbproj; do
    [ -f "$proj" ] && dotnet build "$proj" -nologo -v q -clp:ErrorsOnly
done
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
set +e
# Mono can hang unloading a test domain after its tests finished (a timer thread aborted mid-sort):
# a run that outlasts ten minutes is ended and run once more.
for attempt in 1 2; do
    timeout -k 10 600 xvfb-run -a mono "$runner" "${tests[@]}" -parallel none | tee /tmp/xunit.out
    rc=${PIPESTATUS[0]}
    [ $rc -eq 124 ] || break
done
python3 - <<'PY'
import re
t=f=s=0
for m in re.finditer(r"Total:\s+(\d+),\s+Errors:\s+(\d+),\s+Failed:\s+(\d+),\s+Skipped:\s+(\d+)", open('/tmp/xunit.out').read()):
    t+=int(m[1]); f+=int(m[2])+int(m[3]); s+=int(m[4])
print(f"{t-f-s} passed, {f} failed, {s} skipped")
PY
exit $rc
