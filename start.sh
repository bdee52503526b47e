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
# the update, download and staff-app addresses point at the local stand-in server
port=${SELNODOR_PORT:-8765}
(exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null || {
    /usr/bin/python3 stubs/localserver/localserver.py "$port" stubs/localserver/site >/dev/null 2>&1 &
    sleep 1
}
sed -i "s|<value>https://updates.example/</value>|<value>http://127.0.0.1:$port/</value>|; s|<value>https://staffapp-service.example/</value>|<value>http://127.0.0.1:$port/</value>|; s|<value>https://downloads.example</value>|<value>http://127.0.0.1:$port</value>|; s|<value>http://updates.example/</value>|<value>http://127.0.0.1:$port/</value>|" program/*.exe.config
exe=${1:-selnodor2024}
shift || true
export MONO_IOMAP=all LANG=nl_NL.UTF-8
cd "$view"
if [ -n "${DISPLAY:-}" ]; then exec mono "$exe.exe" "$@"; else exec xvfb-run -a mono "$exe.exe" "$@"; fi
