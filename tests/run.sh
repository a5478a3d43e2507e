#!/usr/bin/env bash
# Builds every project, starts MariaDB and the SQL Server stand-in, and runs the tests under Mono
# and Xvfb.
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
cd "$root"
dotnet build GerenciadorBrilatra.slnx -nologo -v q
out=tests/bin/Debug
# MONO_IOMAP maps the backslashes but not the case, and the start also looks for modelbrilatra.dll.
ln -sf modelBrilatra.dll "$out/modelbrilatra.dll"
# Mono leaves System.Management unimplemented: the stand-in lies beside the assemblies for Mono runs.
[ -f stubs/System.Management/bin/Debug/System.Management.dll ] && cp stubs/System.Management/bin/Debug/System.Management.dll "$out/"
bash stubs/servers.sh start
trap 'bash stubs/servers.sh stop' EXIT
set +e
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
MONO_IOMAP=all xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  "$out/GerenciadorBrilatra.Tests.dll" -noshadow -parallel none | tee /tmp/xunit-out.txt
rc=${PIPESTATUS[0]}
set -e
summary=$(grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+" /tmp/xunit-out.txt | tail -1)
total=$(echo "$summary" | sed -E 's/.*Total: ([0-9]+).*/\1/')
errors=$(echo "$summary" | sed -E 's/.*Errors: ([0-9]+).*/\1/')
failed=$(echo "$summary" | sed -E 's/.*Failed: ([0-9]+).*/\1/')
skipped=$(echo "$summary" | sed -E 's/.*Skipped: ([0-9]+).*/\1/')
echo "$((total - failed - skipped)) passed, $((failed + errors)) failed, $skipped skipped"
exit $rc
