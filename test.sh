#!/usr/bin/env bash
# Builds every part and runs the tests with the xunit console runner under Mono (needs an X display).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build airConnect.slnx -nologo -clp:NoSummary -v:q
export MONO_IOMAP=all
mono "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  tests/bin/Debug/net48/airConnect.Tests.dll -noshadow -parallel none "$@"
