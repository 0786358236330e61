#!/usr/bin/env bash
# Starts this machine's CUPS scheduler and gives it the PDF printer (cups-pdf) as the default,
# so that the counter's 印刷 has a printer; the PDF lands in ~/PDF.
pgrep -x cupsd >/dev/null || cupsd
for _ in $(seq 50); do lpstat -r >/dev/null 2>&1 && break; sleep 0.1; done
lpstat -p PDF >/dev/null 2>&1 ||
  lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpoptions -d PDF >/dev/null
