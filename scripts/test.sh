#!/bin/bash
# Build and test: installs what a fresh Debian machine lacks, starts the printer stand-in,
# builds the program and runs the tests under Xvfb.
set -e
cd "$(dirname "$0")/.."
PACKAGES="mono-devel libgdiplus xvfb xauth fonts-noto-cjk fonts-ipafont-mincho cups printer-driver-cups-pdf netsurf-gtk"
if ! dpkg -s $PACKAGES >/dev/null 2>&1; then
    apt-get update -q
    DEBIAN_FRONTEND=noninteractive apt-get install -y -q $PACKAGES
fi
bash scripts/printer.sh
export MONO_IOMAP=all
set -o pipefail
xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test tests/tests.vbproj 2>&1 | tee /tmp/kakeibo-test.log
grep -E "^(Passed|Failed)!" /tmp/kakeibo-test.log | tail -1 |
    sed -E 's/.*Failed: +([0-9]+), Passed: +([0-9]+).*/\2 passed, \1 failed/'
