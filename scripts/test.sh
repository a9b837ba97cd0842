#!/usr/bin/env bash
# Builds everything and runs all tests under Mono and Xvfb, with the web-service and SQL Server
# stand-ins on 127.0.0.1 and a home (and so a registry) of their own; ends with the line
# "N passed, N failed".
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
bash "$root/scripts/setup.sh"

work=$(mktemp -d)
port=$((20000 + RANDOM % 20000))
mono "$root/stubs/WebServices/bin/Debug/net48/WebServices.exe" "$port" "$work/reports.txt" > "$work/webservices.log" &
stub=$!
mono "$root/stubs/SqlServer/bin/Debug/net48/SqlServer.exe" $((port + 1)) > "$work/sqlserver.log" &
sql=$!
trap 'kill $stub $sql 2>/dev/null; rm -rf "$work"' EXIT
export TOOLBOX_SQL_SERVER=127.0.0.1,$((port + 1)) MONO_IOMAP=all http_proxy=http://127.0.0.1:$port \
   FONTCONFIG_FILE="$root/scripts/fonts.conf" TOOLBOX_REPORTS="$work/reports.txt"

packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
status=0
# Mono keeps the registry under $HOME/.mono/registry: the tests get a home of their own, and
# the folders they write go with it.
mkdir "$work/home" "$work/tmp"
HOME="$work/home" TMPDIR="$work/tmp" xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" \
   "$root"/00*/tests/bin/Debug/net48/*.Tests.dll -parallel none -noshadow -xml "$work/results.xml" || status=$?
python3 - "$work/results.xml" <<'PY'
import sys, xml.etree.ElementTree as tree
assemblies = tree.parse(sys.argv[1]).getroot().findall("assembly")
passed = sum(int(a.get("passed", 0)) for a in assemblies)
failed = sum(int(a.get("failed", 0)) + int(a.get("errors", 0)) for a in assemblies)
print(f"{passed} passed, {failed} failed")
PY
exit $status
