#!/usr/bin/env bash
# Installs what the program and its tests need on Debian (Mono, Xvfb, CUPS with the cups-pdf printer, pdftotext),
# starts CUPS with the PDF printer as the default, and builds the program, its stand-ins and the tests.
set -e
cd "$(dirname "$0")/.."
need=""
for p in mono-complete xvfb xauth cups printer-driver-cups-pdf poppler-utils; do
  dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y $need
fi
# Started unless the scheduler answers (an exited cupsd left unreaped still matches pgrep); waited for at most 30 s.
lpstat -r 2>/dev/null | grep -q "is running" || cupsd
for i in $(seq 150); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
lpstat -r | grep -q "is running" || { echo "CUPS did not start" >&2; exit 1; }
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
dotnet build tests/tests.vbproj
