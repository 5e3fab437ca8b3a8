#!/bin/bash
# Starts Car Logbook Pro in a working folder (default: the current one), where it keeps its data
# file, log and BackUp folder:  ./start.sh [folder]
# It builds the program and the stand-ins in stubs/, brings up what the program needs (a display
# with a window manager, CUPS with a PDF printer, the update server stand-in, the help viewer and
# browser stand-in) and runs the program under Mono with its own process name, so that a second copy
# finds the first.
set -e
ROOT="$(cd "$(dirname "$0")" && pwd)"
mkdir -p "${1:-.}"
WORK="$(cd "${1:-.}" && pwd)"
BIN="$ROOT/src/bin/Debug/net48"
UPDATE_PORT="${UPDATE_PORT:-8731}"

dotnet build "$ROOT/src/CarLogBookPro.vbproj" -nologo -v q > /dev/null
for p in Excel/ExcelStub UpdateServer/UpdateServer HelpViewer/HelpViewer; do
  dotnet build "$ROOT/stubs/$p.vbproj" -nologo -v q > /dev/null
done
cp "$ROOT/stubs/Excel/bin/Debug/net48/ExcelStub.dll" "$BIN/"
[ -x "$BIN/CarLogBookPro" ] || cp "$(readlink -f "$(command -v mono)")" "$BIN/CarLogBookPro"
[ -f "$WORK/Car Logbook Pro Help.htm" ] || cp "$BIN/Car Logbook Pro Help.htm" "$WORK/"

# The Excel stand-in is found as Excel is: by its class key.
mkdir -p /etc/mono/registry/ClassesRoot/excel.application 2>/dev/null || true

if [ -z "$DISPLAY" ]; then
  export DISPLAY=:99
  [ -e /tmp/.X11-unix/X99 ] ||
    { Xvfb :99 -screen 0 1280x1024x24 > /dev/null 2>&1 & sleep 2; openbox > /dev/null 2>&1 & sleep 1; }
fi
pgrep -x openbox > /dev/null || { openbox > /dev/null 2>&1 & sleep 1; }

if command -v cupsd > /dev/null; then
  pgrep -x cupsd > /dev/null || { cupsd; sleep 2; }
  lpstat -d 2> /dev/null | grep -q "destination:" || {
    lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2> /dev/null && lpadmin -d PDF; }
fi

(exec 3<> "/dev/tcp/127.0.0.1/$UPDATE_PORT") 2> /dev/null ||
  { mono "$ROOT/stubs/UpdateServer/bin/Debug/net48/UpdateServer.exe" "$UPDATE_PORT" > /dev/null 2>&1 & sleep 1; }

cd "$WORK"
export MONO_IOMAP=all
export http_proxy="http://127.0.0.1:$UPDATE_PORT"
export MONO_HELP_VIEWER="$ROOT/stubs/HelpViewer/bin/Debug/net48/HelpViewer.exe"
export BROWSER="mono $MONO_HELP_VIEWER"
exec "$BIN/CarLogBookPro" "$BIN/CarLogBookPro.exe"
