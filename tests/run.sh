#!/usr/bin/env bash
# Builds every project, starts the stand-in services on 127.0.0.1:8765 and runs the tests under
# Xvfb with a fresh APPDATA. Ends with the line "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")/.."
dotnet build GCMarketplaceResearchTool.slnx -nologo -v q -clp:ErrorsOnly || exit 1
work=$(mktemp -d)
dotnet stubs/Services/bin/Debug/net10.0/StandInServices.dll --port 8765 --access-key TESTACCESSKEY \
  --secret TESTSECRETKEY --version 9.9.0.0 --store "$work/products.xml" > "$work/services.log" 2>&1 &
services=$!
trap 'kill $services 2>/dev/null' EXIT
for i in $(seq 100); do grep -q listening "$work/services.log" && break; sleep 0.2; done
cd tests/bin/Debug/net48
APPDATA="$work/appdata" MONO_IOMAP=all timeout 1500 xvfb-run -a -s "-screen 0 1280x1024x24" \
  mono xunit.console.exe Tests.dll -noshadow -noappdomain -parallel none -xml "$work/results.xml" "$@"
status=$?
python3 - "$work/results.xml" <<'PY'
import sys, xml.etree.ElementTree as ET
try:
    a = ET.parse(sys.argv[1]).getroot().find("assembly")
    print(f"{a.get('passed')} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed")
except Exception as e:
    print(f"0 passed, 1 failed ({e})")
PY
exit $status
