#!/bin/bash
# Puts the custody tool stand-ins where the backup screens start them (ESMCOMM.EXE in [ePAPFolder]Backup/DORVERA/,
# LocalToolEPap.exe in [ePAPFolder]Tools/JalnorexHiroba/Oazukari/), each with a .config naming the custody folder
# stubs/Programs/data/custody/, and the vein tool ePAPJohmon.exe where the vein-login screens start it
# ([InstallPosition]ePAP/Tools/Johmon/, InstallPosition = BIN_DIR) with a .config naming its reader folder
# stubs/Programs/data/johmon/. ePAPUsers.exe is built in place (bin/[tag]/ePAP/Tools/ePAPUsersAddTool/).
# Usage: install.sh EPAP_DIR BIN_DIR   (after the build; BIN_DIR holds ESMCOMM.EXE, LocalToolEPap.exe and ePAPJohmon.exe)
here="$(cd "$(dirname "$0")" && pwd)"
epap="${1:?EPAP_DIR}" bin="${2:?BIN_DIR}"
custody="$here/data/custody" reader="$here/data/johmon"
mkdir -p "$custody" "$reader" "$epap/Backup/DORVERA" "$epap/Tools/JalnorexHiroba/Oazukari" "$bin/ePAP/Tools/Johmon"
# put FILE FOLDER KEY VALUE: the tool and its .config with the one setting.
put() {
  cp "$bin/$1" "$2/$1" || return 1
  printf '<?xml version="1.0" encoding="utf-8"?>\n<configuration>\n  <appSettings><add key="%s" value="%s" /></appSettings>\n</configuration>\n' \
    "$3" "$4" > "$2/$1.config"
}
put ESMCOMM.EXE "$epap/Backup/DORVERA" CustodyFolder "$custody" && put LocalToolEPap.exe "$epap/Tools/JalnorexHiroba/Oazukari" CustodyFolder "$custody" \
  && put ePAPJohmon.exe "$bin/ePAP/Tools/Johmon" ReaderFolder "$reader"
