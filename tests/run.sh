#!/usr/bin/env bash
# Builds the program, its library, the stand-ins and the tests, then runs the tests under mono and Xvfb.
set -eo pipefail
cd "$(dirname "$0")"
dotnet build Tests.vbproj -nologo -v q -clp:ErrorsOnly
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
export MONO_IOMAP=all
# The MicroStation stand-in registered as the program looks for it.
bash ../stubs/MicroStationDGN/registry.sh /tmp/rp-registry
export MONO_REGISTRY_PATH=/tmp/rp-registry
set +e
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" bin/Debug/net48/Tests.dll -noappdomain -verbose | tee /tmp/xunit.out
rc=${PIPESTATUS[0]}
set -e
total=$(sed -n 's/.*Tests  Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\).*/\1 \2 \3/p' /tmp/xunit.out | tail -1)
read -r t e f <<< "${total:-0 1 0}"
echo "$((t - f)) passed, $((f + e)) failed"
exit $rc
