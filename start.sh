#!/usr/bin/env bash
# Starts a program of the suite from the program folder, through the case-insensitive view:
#   ./start.sh                    the main program (selnodor2024.exe)
#   ./start.sh EmplMut sup        any program by its exe name, with a login name
set -e
cd "$(dirname "$0")"
[ -f program/SelnoDor.dll ] || dotnet build Suite.sln -nologo -v q
# a shipped data file is copied only where no file of its name, in any case, is there
for f in data/*; do ls program | grep -qixF "${f#data/}" || cp "$f" program/; done
# the programs are executable, so a program started by its bare name (Shell("Instell.exe ...")) is
# found on PATH
chmod +x program/*.exe
view=${SELNODOR_VIEW:-/tmp/selnodor-view}
mkdir -p "$view"
mountpoint -q "$view" || /usr/bin/python3 stubs/ciview/ciview.py program "$view"
# the update, download and staff-app addresses point at the local stand-in server
port=${SELNODOR_PORT:-8765}
(exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null || {
    /usr/bin/python3 stubs/localserver/localserver.py "$port" stubs/localserver/site >/dev/null 2>&1 &
    sleep 1
}
sed -i -E "/name=\"(UpdateAdres|NorratecAdres)\"/,/<\/setting>/ s|<value>[a-z]+://[^/<]*|<value>http://127.0.0.1:$port|" program/*.exe.config
exe=${1:-selnodor2024}
shift || true
# a program started by another as Pad & "X.exe" finds its libraries, and one started by its bare
# name finds its exe, in the program folder as on Windows
export MONO_IOMAP=all LANG=nl_NL.UTF-8 MONO_PATH="$view" PATH="$view:$PATH"
cd "$view"
if [ -n "${DISPLAY:-}" ]; then exec mono "$exe.exe" "$@"; fi
# the code needs a window manager for Form.Activated
exec xvfb-run -a bash -c 'openbox >/dev/null 2>&1 & exec mono "$0" "$@"' "$exe.exe" "$@"
