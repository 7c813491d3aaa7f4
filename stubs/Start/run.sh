#!/bin/bash
# The start: builds the add-in and the host, starts the licence and update stand-ins on 127.0.0.1,
# then opens the window on the workbook given (a CSV file; none: a new blank workbook).
set -e
cd "$(dirname "$0")/../.."
for p in Start LicenseServer UpdateServer; do
  dotnet build stubs/$p/$p.vbproj -o out/$p -nologo -v q | grep -E " error |rror\(s\)" || true
done
mono out/LicenseServer/LicenseServer.exe 18765 & lic=$!
mono out/UpdateServer/UpdateServer.exe 18766 "${NEWEST_VERSION:-1.1.0.0}" & upd=$!
trap 'kill $lic $upd 2>/dev/null' EXIT
for port in 18765 18766; do
  for i in $(seq 50); do (echo > /dev/tcp/127.0.0.1/$port) 2>/dev/null && break; sleep 0.2; done
done
export DFE_LICENSE_SERVER=http://127.0.0.1:18765 DFE_UPDATE_SERVER=http://127.0.0.1:18766 MONO_IOMAP=all
mono out/Start/Start.exe "$@"
