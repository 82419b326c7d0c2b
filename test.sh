#!/usr/bin/env bash
# Installs what the program needs (as root, Debian), starts the PDF printer, builds the program and
# its tests, and runs the tests under Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
pakete="mono-complete xvfb xauth fonts-ipafont cups printer-driver-cups-pdf"
export DEBIAN_FRONTEND=noninteractive
dpkg -s $pakete >/dev/null 2>&1 || { apt-get update -qq && apt-get install -y -qq $pakete >/dev/null; }

# The printer: CUPS with Debian's PDF printer as the default queue; pages land in ~/PDF.
# A cupsd left from before may still be stopping and then refuses lpadmin: end it, and start this run's own.
while pkill -x -r R,S,D cupsd; do sleep 0.5; done
cupsd
until lpstat -r >/dev/null 2>&1; do sleep 0.5; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd -E 2>/dev/null
lpadmin -d PDF

dotnet build tests/tests.vbproj -nologo -v q
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
xvfb-run -a mono "$runner" tests/bin/Debug/net48/tests.dll -parallel none
