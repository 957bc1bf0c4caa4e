#!/bin/bash
# Builds every part and runs every test assembly with the xunit console runner under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build BeltDesignProgram.slnx -nologo -v q
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
mapfile -t tests < <(grep -o '[^"]*/tests/[^"/]*\.Tests\.[a-z]*proj' BeltDesignProgram.slnx | sed -E 's#/[^/]*\.([a-z]*proj)$#/bin/Debug/#' | while read -r d; do ls "$d"*.Tests.dll; done)
[ ${#tests[@]} -gt 0 ] || { echo "no test assemblies"; exit 1; }
export MONO_IOMAP=all PATH="$PWD/stubs/bin:$PATH"
rc=0
rm -rf TestResults && mkdir TestResults
for t in "${tests[@]}"; do
  # One runner process an assembly: Mono fails to load Xunit.Assert when several share a run.
  timeout 1200 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" "$t" -noshadow -xml "TestResults/$(basename "$t" .dll).xml" || rc=1
done
passed=$(cat TestResults/*.xml | grep -o 'result="Pass"' | wc -l || true)
failed=$(cat TestResults/*.xml | grep -o 'result="Fail"' | wc -l || true)
echo "$passed passed, $failed failed"
exit $rc
