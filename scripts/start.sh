#!/bin/bash
# Starts the program under Mono: the printer stand-in, MONO_IOMAP=all for the code's backslash
# paths, netsurf as the help viewer, and an Xvfb display where none is set. Run from the
# repository after the build.
set -e
cd "$(dirname "$0")/.."
bash scripts/printer.sh
cd src/bin/Debug/net48
export MONO_IOMAP=all
export MONO_HELP_VIEWER=netsurf
if [ -z "$DISPLAY" ]; then
    exec xvfb-run -a -s "-screen 0 1280x1024x24" mono 家計簿.exe "$@"
fi
exec mono 家計簿.exe "$@"
