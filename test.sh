#!/usr/bin/env bash
# Builds every part in CALNENIX.slnx and runs the tests under Mono.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build CALNENIX.slnx -nologo -v q
export MONO_IOMAP=all
mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/CALNENIX.Tests.dll -noshadow "$@"
