#!/usr/bin/env bash
# Starts the program (after `bash test.sh` has built it): the SQL Server stand-in if it is not running,
# the settings put in place (settings/README.md), the sign-in user loaded once, then Ixvorio.exe under
# the current display. Arguments go to Ixvorio.exe, e.g. `--open <FormID> --client <NaibuID>`.
set -uo pipefail
cd "$(dirname "$0")"
root=$PWD
bin=$root/bin/${BUILD_TAG:+$BUILD_TAG/}
export MONO_IOMAP=all NTLM_USER_FILE=$root/stubs/SqlServer/ntlm-user PATH=$root/stubs/SqlServer:$PATH
# Mono keeps HKEY_LOCAL_MACHINE in /etc/mono/registry unless told: the user's registry folder holds it.
export MONO_REGISTRY_PATH=${MONO_REGISTRY_PATH:-$HOME/.mono/registry}
DB_SERVER=${DB_SERVER:-127.0.0.1,14330}
EPAP_DIR=${EPAP_DIR:-$HOME/ePAP/}
mkdir -p "$EPAP_DIR/Application2/Zai" "$EPAP_DIR/Application2/Cmm"
# Report, form and document templates that the screens open or copy from [ePAPFolder]Application2\<subsystem>\.
cp Jalnorex.Ixvorio.Pckaikei.UI/Application2/Zai/*.xls "$EPAP_DIR/Application2/Zai/"
cp Jalnorex.Ixvorio.Common.UI/Application2/Cmm/* "$EPAP_DIR/Application2/Cmm/"
bash stubs/SqlServer/start.sh || exit 1
bash stubs/WebServices/start.sh || exit 1
bash stubs/Programs/install.sh "$EPAP_DIR" "$bin"
# The program folder as [ePAPFolder]System\, where the backup screens start DBRestore.exe and AutoBackupData.exe.
ln -sfn "${bin%/}" "${EPAP_DIR%/}/System"
cc -shared -fPIC -o "${bin}libwin32standin.so" stubs/Win32/win32standin.c || exit 1

# Placeholders of the settings.
fill() { sed -e "s|\${DB_SERVER}|$DB_SERVER|g" -e "s|\${EPAP_DIR}|$EPAP_DIR|g" -e "s|\${BIN_DIR}|$bin|g" "$1"; }
for exe in Ixvorio AutoBackupData DBRestore; do
  [ -f "$bin$exe.exe" ] && fill settings/app.config > "$bin$exe.exe.config"
done
fill settings/registry.reg > "${bin}registry.reg"

# The sign-in user (app.config JimushoID/UserID) of Database/seed-user.sql, loaded when missing; each start
# writes the check to a file of its own (another OS account may start the program on this machine too).
user_check=$(mktemp)
bcp "SELECT UserID FROM M_FwkUser WHERE JimushoID = 'Jalnorex00' AND UserID = 'admin'" queryout "$user_check" \
  -d Pap05DB -U sa -P Pap05Pass -n | grep -q "^0 rows" && stubs/SqlServer/run script Pap05DB Database/seed-user.sql
rm -f "$user_check"

exec mono "${bin}Ixvorio.exe" --registry "${bin}registry.reg" "$@"
