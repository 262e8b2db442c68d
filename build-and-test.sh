#!/usr/bin/env bash
# Builds every project of BelraTro.slnx and runs every test project under Mono (forms under Xvfb).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build BelraTro.slnx
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
status=0
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  MONO_IOMAP=all xvfb-run -a mono "$runner" "$dll" -noappdomain -parallel none || status=1
done
exit $status
