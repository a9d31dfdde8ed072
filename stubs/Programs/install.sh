#!/bin/bash
# Puts the custody tool stand-ins where the backup screens start them (ESMCOMM.EXE in [ePAPFolder]Backup/DORVERA/,
# LocalToolEPap.exe in [ePAPFolder]Tools/JalnorexHiroba/Oazukari/), each with a .config naming the custody folder
# stubs/Programs/data/custody/. ePAPUsers.exe is built in place (bin/[tag]/ePAP/Tools/ePAPUsersAddTool/).
# Usage: install.sh EPAP_DIR BIN_DIR   (after the build; BIN_DIR holds ESMCOMM.EXE and LocalToolEPap.exe)
here="$(cd "$(dirname "$0")" && pwd)"
epap="${1:?EPAP_DIR}" bin="${2:?BIN_DIR}"
custody="$here/data/custody"
mkdir -p "$custody" "$epap/Backup/DORVERA" "$epap/Tools/JalnorexHiroba/Oazukari"
put() {
  cp "$bin/$1" "$2/$1" || return 1
  printf '<?xml version="1.0" encoding="utf-8"?>\n<configuration>\n  <appSettings><add key="CustodyFolder" value="%s" /></appSettings>\n</configuration>\n' \
    "$custody" > "$2/$1.config"
}
put ESMCOMM.EXE "$epap/Backup/DORVERA" && put LocalToolEPap.exe "$epap/Tools/JalnorexHiroba/Oazukari"
