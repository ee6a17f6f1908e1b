#!/usr/bin/env bash
# Starts Flash-Cards under Mono with the stand-ins that Windows would give it (see README.md).
set -eu
here=$(cd "$(dirname "$0")" && pwd)
documents="$HOME/Documents"
mkdir -p "$documents"
bash "$here/stubs/registry.sh" HKCU 'Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders' Personal "$documents"
# The device of the OpenNETCF stand-in: a folder with Flash-Cards' folder on it.
export RAPI_DEVICE_FOLDER="${RAPI_DEVICE_FOLDER:-$HOME/Device}"
mkdir -p "$RAPI_DEVICE_FOLDER/My Documents/Flash-Cards"
MONO_IOMAP=all exec mono "$here/FlashCardsWin32/src/bin/Debug/net48/FlashCardsWin32.exe"
