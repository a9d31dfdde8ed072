#!/bin/bash
# Starts the web services stand-in in the background unless something already listens on its port, and
# waits until it does.
here="$(cd "$(dirname "$0")" && pwd)"
settings="${WEBSTANDIN_SETTINGS:-$here/webservices.settings}"
port=$(sed -n 's/^Port *= *//p' "$settings")
listening() { (echo > "/dev/tcp/127.0.0.1/$port") 2>/dev/null; }
listening && exit 0
nohup "$here/run" > "${WEBSTANDIN_LOG:-/tmp/webservices-standin.log}" 2>&1 &
for _ in $(seq 1 120); do listening && exit 0; sleep 0.5; done
echo "Web services stand-in did not start (log: ${WEBSTANDIN_LOG:-/tmp/webservices-standin.log})" >&2
exit 1
