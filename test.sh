#!/usr/bin/env bash
# Builds every part and runs every test under Mono. The window's tests need an X display
# (DISPLAY set, or run this under xvfb-run -a).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build SprayDrift.slnx
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
MONO_IOMAP=all timeout 900 mono "$runner" bin/TagDriftModelTests/TagDriftModelTests.dll \
  bin/SprayCalcTests/SprayCalcTests.dll bin/ValroLixTests/ValroLixTests.dll -noshadow -parallel none
