#!/usr/bin/env bash
# Starts the program: builds what changed, starts the web-service and SQL Server stand-ins on
# 127.0.0.1 and runs the program under Mono, on $DISPLAY or under Xvfb when there is none.
#   TOOLBOX_WS_PORT  the web-service stand-in's port (18080)
#   TOOLBOX_SQL_PORT the SQL Server stand-in's port (14330): server name "127.0.0.1,14330"
#   TOOLBOX_REPORTS  the file the bug-report stand-in appends to (~/TallaLiamp3Toolbox-reports.txt)
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
exe="$root/001_TallaLiamp3Toolbox/src/bin/Debug/net48/TallaLiamp3Toolbox.exe"
bash "$root/scripts/setup.sh"

port=${TOOLBOX_WS_PORT:-18080}
mono "$root/stubs/WebServices/bin/Debug/net48/WebServices.exe" "$port" "${TOOLBOX_REPORTS:-$HOME/TallaLiamp3Toolbox-reports.txt}" &
stub=$!
mono "$root/stubs/SqlServer/bin/Debug/net48/SqlServer.exe" "${TOOLBOX_SQL_PORT:-14330}" &
sql=$!
trap 'kill $stub $sql 2>/dev/null' EXIT
sleep 1

export MONO_IOMAP=all http_proxy=http://127.0.0.1:$port FONTCONFIG_FILE="$root/scripts/fonts.conf"
if [ -n "$DISPLAY" ]; then
   mono "$exe"
else
   xvfb-run -a -s "-screen 0 1280x1024x24" mono "$exe"
fi
