#!/usr/bin/env bash
# Starts a program of the suite from the program folder, through the case-insensitive view:
#   ./start.sh                    the main program (selnodor2024.exe)
#   ./start.sh EmplMut sup        any program by its exe name, with a login name
set -e
cd "$(dirname "$0")"
[ -f program/SelnoDor.dll ] || dotnet build Suite.sln -nologo -v q
cp -n data/* program/
view=${SELNODOR_VIEW:-/tmp/selnodor-view}
mkdir -p "$view"
mountpoint -q "$view" || /usr/bin/python3 stubs/ciview/ciview.py program "$view"
exe=${1:-selnodor2024}
shift || true
export MONO_IOMAP=all LANG=nl_NL.UTF-8
cd "$view"
if [ -n "${DISPLAY:-}" ]; then exec mono "$exe.exe" "$@"; else exec xvfb-run -a mono "$exe.exe" "$@"; fi
