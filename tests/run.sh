#!/usr/bin/env bash
# Builds every project of BELNONIA.sln (Release, as the program ships), then runs all NUnit test assemblies (bin/tests/*.Tests.dll)
# with nunit3-console under Mono, inside xvfb-run where no display is set. Exit code: the runner's.
set -eo pipefail
cd "$(dirname "$0")/.."
dotnet build BELNONIA.sln -c Release -nologo -v:q
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/nunit.consolerunner/3.16.3/tools/nunit3-console.exe"
display=()
[ -n "${DISPLAY:-}" ] || display=(xvfb-run -a)
MONO_IOMAP=all "${display[@]}" mono "$runner" bin/tests/*.Tests.dll --noresult
