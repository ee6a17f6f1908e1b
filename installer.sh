#!/usr/bin/env bash
# Runs the installer class (InstallerDLL) under Mono's installutil with the ActiveSync
# stand-ins (see README.md). Usage: installer.sh install|uninstall
set -eu
here=$(cd "$(dirname "$0")" && pwd)
activesync="${ACTIVESYNC_FOLDER:-$HOME/ActiveSync}"
mkdir -p "$activesync"
bash "$here/stubs/registry.sh" HKLM 'SOFTWARE\Microsoft\Windows CE Services' InstalledDir "$activesync"
bash "$here/stubs/registry.sh" HKLM 'SOFTWARE\Microsoft\Windows CE Services\AppMgr' ReportErrors 0 int
bash "$here/stubs/registry.sh" HKLM 'SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\CEAPPMGR.EXE' '' "$here/stubs/ActiveSync/CEAPPMGR.EXE"
cd "$here/InstallerDLL/src/bin/Debug/net48"
case "${1:-}" in
  install)
    # The installer takes the files from <System folder>\TEMP\Flash-Cards; Mono's System folder
    # is "", so that is /TEMP/Flash-Cards.
    mkdir -p /TEMP/Flash-Cards
    cp "$here"/InstallerDLL/DeviceFiles/* /TEMP/Flash-Cards/
    MONO_IOMAP=all mono /usr/lib/mono/4.5/installutil.exe InstallerDLL.dll ;;
  uninstall)
    MONO_IOMAP=all mono /usr/lib/mono/4.5/installutil.exe /u InstallerDLL.dll ;;
  *) echo "usage: installer.sh install|uninstall" >&2; exit 2 ;;
esac
