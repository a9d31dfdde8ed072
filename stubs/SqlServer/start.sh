#!/bin/bash
# Starts the SQL Server stand-in in the background unless something already listens on its port, and waits
# until it does. Installs gss-ntlmssp (integrated logins of Mono's SqlClient) when it is missing and we are root.
here="$(cd "$(dirname "$0")" && pwd)"
settings="${SQLSTANDIN_SETTINGS:-$here/sqlserver.settings}"
port=$(sed -n 's/^Port *= *//p' "$settings")
listening() { (echo > "/dev/tcp/127.0.0.1/$port") 2>/dev/null; }
listening && exit 0
if ! ls /usr/lib/*/gssntlmssp/gssntlmssp.so >/dev/null 2>&1 && [ "$(id -u)" = 0 ]; then
  (apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq gss-ntlmssp) >/dev/null 2>&1
fi
nohup "$here/run" > "${SQLSTANDIN_LOG:-/tmp/sqlserver-standin.log}" 2>&1 &
for _ in $(seq 1 120); do listening && exit 0; sleep 0.5; done
echo "SQL Server stand-in did not start (log: ${SQLSTANDIN_LOG:-/tmp/sqlserver-standin.log})" >&2
exit 1
