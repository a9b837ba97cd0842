#!/usr/bin/env bash
# Installs what the build and the program need when it is missing, then builds everything.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
missing=""
for package in mono-complete xvfb xauth fonts-liberation; do
   dpkg -s "$package" >/dev/null 2>&1 || missing="$missing $package"
done
if [ -n "$missing" ]; then
   apt-get update -qq
   DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing >/dev/null
fi
dotnet build "$root/TallaLiamp3Toolbox.slnx" -nologo -v q -clp:ErrorsOnly
