#!/usr/bin/env bash
# Stand-in for the office printer: starts CUPS and adds CUPS' PDF printer as the default printer, so
# the program's printing (System.Drawing.Printing, which under Mono asks CUPS for its printers) has a
# printer; each printed job lands as a PDF file in ~/PDF. Installs nothing: needs the Debian packages
# cups, cups-bsd and printer-driver-cups-pdf. Run as root; running it again does no harm.
set -eu
pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 50); do LC_ALL=C lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
