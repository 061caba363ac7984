#!/bin/bash
# Builds the host stand-in with the plug-ins and starts it:
#   stubs/RhinoHost/start.sh [drawing.txt] [--close-dialogs SECONDS]
# Without a display it runs under xvfb-run.
set -e
here="$(cd "$(dirname "$0")" && pwd)"
if ! log=$(dotnet build "$here/RhinoHost.vbproj" -nologo -v quiet 2>&1); then
    echo "$log" >&2
    exit 1
fi
exe="$here/bin/Debug/RhinoHost.exe"
# Paths joined with backslashes in the plug-ins stay as they are.
export MONO_IOMAP=all
if [ -n "$DISPLAY" ]; then exec mono "$exe" "$@"; else exec xvfb-run -a mono "$exe" "$@"; fi
