#!/usr/bin/env bash
# Builds the whole solution and runs every xunit test assembly under Mono; results go to tests/results/.
set -u
cd "$(dirname "$0")/.."
export MONO_IOMAP=all LANG=ja_JP.UTF-8
dotnet build SolveRix.slnx -nologo -v:q || exit 1
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
rm -rf tests/results; mkdir -p tests/results
rc=0
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  name=$(basename "$dll" .dll)
  mono "$runner" "$dll" -parallel none -xml "tests/results/$name.xml" || rc=1
done
exit $rc
