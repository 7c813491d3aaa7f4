#!/bin/bash
# Builds the add-in, the host stand-in and the tests, then runs the tests under Mono and Xvfb.
set -eo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/Tests.vbproj -c Release -o out/tests -nologo -v q
runner=$(ls "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
export MONO_IOMAP=all
# The tests keep their registry (Mono keeps it under $HOME/.mono) and settings files in a home of
# their own, new for each run, so they neither read nor change the user's settings.
export HOME="$PWD/out/tests/home"
rm -rf "$HOME" && mkdir -p "$HOME"
# The licence-server stand-in (always refuses), which the add-in reaches through DFE_LICENSE_SERVER.
port=$((20000 + $$ % 20000))
mono out/tests/LicenseServer.exe $port > out/tests/licence-server.log 2>&1 & lic=$!
trap 'kill $lic 2>/dev/null' EXIT
for i in $(seq 50); do (echo > /dev/tcp/127.0.0.1/$port) 2>/dev/null && break; sleep 0.2; done
export DFE_LICENSE_SERVER=http://127.0.0.1:$port
status=0
timeout 1500 xvfb-run -a mono "$runner" out/tests/Tests.dll -noshadow -parallel none -xml out/tests/results.xml "$@" || status=$?
python3 - <<'PY'
import xml.etree.ElementTree as E
a = E.parse('out/tests/results.xml').getroot().find('assembly')
print(f"{int(a.get('passed'))} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed, {a.get('skipped')} skipped")
PY
exit $status
