#!/usr/bin/env bash
# Builds every project of Ixvorio.sln and runs all xunit test assemblies (bin/*.Tests.dll) under Mono,
# GUI tests on a virtual display, database tests against the SQL Server stand-in (started if needed).
# Ends with the line "N passed, N failed"; exits non-zero on a build or test failure.
set -uo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all MONO_REGISTRY_PATH=${MONO_REGISTRY_PATH:-$HOME/.mono/registry}
# Integrated logins (Trusted_Connection) reach the stand-in as NTLM through gss-ntlmssp.
export NTLM_USER_FILE="$PWD/stubs/SqlServer/ntlm-user"
# The backup screens start bcp by name: the stand-in's bcp.
export PATH="$PWD/stubs/SqlServer:$PATH"
dotnet build Ixvorio.sln -nologo -v q -clp:NoSummary || { echo "0 passed, 1 failed"; exit 1; }
cc -shared -fPIC -o "bin/${BUILD_TAG:+$BUILD_TAG/}libwin32standin.so" stubs/Win32/win32standin.c || { echo "0 passed, 1 failed"; exit 1; }
bash stubs/SqlServer/start.sh && bash stubs/WebServices/start.sh || { echo "0 passed, 1 failed"; exit 1; }
# The registry settings that the start loads (the backup tests load them as Ixvorio.exe --registry does).
sed -e 's|${DB_SERVER}|127.0.0.1,14330|g' -e "s|\${EPAP_DIR}|${TMPDIR:-/tmp}/ixvorio-tests-epap/|g" -e "s|\${BIN_DIR}|$PWD/bin/${BUILD_TAG:+$BUILD_TAG/}|g" \
  settings/registry.reg > "bin/${BUILD_TAG:+$BUILD_TAG/}registry.reg"
runner=$(ls ${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
rm -rf TestResults && mkdir -p TestResults
status=0
shopt -s nullglob
for dll in bin/*.Tests.dll; do
  name=$(basename "$dll" .dll)
  # The tests of an assembly share the stand-in's database: they run one after another (-parallel none).
  # Mono can hang unloading the test domain, after the results are written or (its timer thread aborted)
  # before: a run that is cut off counts by its results file. A run that ends without it (cut off, or its
  # virtual display could not be opened) runs once more.
  for try in 1 2; do
    timeout -k 10 150 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" "$dll" -noshadow -parallel none -xml "TestResults/$name.xml"
    rc=$?; [ -s "TestResults/$name.xml" ] && break
    echo "$name: ended (exit $rc) before its results were written; run again"
  done
  [ -s "TestResults/$name.xml" ] && { [ $rc -eq 0 ] || [ $rc -eq 124 ]; } || status=1
done
python3 - <<'PY' || status=1
import glob, xml.etree.ElementTree as ET
p = f = 0
for x in glob.glob('TestResults/*.xml'):
    for a in ET.parse(x).getroot().iter('assembly'):
        p += int(a.get('passed', 0)); f += int(a.get('failed', 0)) + int(a.get('errors', 0) or 0)
print(f'{p} passed, {f} failed')
raise SystemExit(1 if f else 0)
PY
exit $status
