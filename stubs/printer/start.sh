#!/usr/bin/env bash
# Stands in for a printer: starts CUPS (Debian packages cups and printer-driver-cups-pdf) with a
# cups-pdf queue named PDF as the default printer, so Print writes a PDF instead of paper. The PDF
# lands in ~/PDF of the user who prints (/root/PDF for root). Run as root.
set -e
pgrep -x cupsd >/dev/null || cupsd
for i in 1 2 3 4 5 6 7 8 9 10; do
  lpstat -r >/dev/null 2>&1 && break
  sleep 1
done
lpadmin -p PDF -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd -E
lpadmin -d PDF
