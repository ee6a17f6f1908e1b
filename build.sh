#!/usr/bin/env bash
# Builds every part and runs all tests under Mono. The tests open windows: DISPLAY must name an
# X server (Xvfb on a machine without a screen).
set -eu
cd "$(dirname "$0")"
dotnet build FlashCards.slnx
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
MONO_IOMAP=all mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  FlashCardsWin32/Tests/bin/Debug/net48/FlashCardsWin32.Tests.dll \
  InstallerDLL/Tests/bin/Debug/net48/InstallerDLL.Tests.dll -noshadow
