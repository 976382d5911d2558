#!/usr/bin/env bash
# Stand-in for the printer: Debian's CUPS with the cups-pdf virtual printer "PDF" as the default
# printer, so that a printout lands as a PDF in ~/PDF of the printing user (/root/PDF as root).
# Installs once, then only starts cupsd (no systemd here) and adds the queue when missing.
set -eu
export DEBIAN_FRONTEND=noninteractive
if ! dpkg -s cups printer-driver-cups-pdf poppler-utils >/dev/null 2>&1; then
  apt-get update -qq
  apt-get install -y -qq --no-install-recommends cups printer-driver-cups-pdf poppler-utils >/dev/null
fi
if [ "$(lpstat -r 2>/dev/null)" != "scheduler is running" ]; then
  cupsd
  for i in $(seq 20); do [ "$(lpstat -r 2>/dev/null)" = "scheduler is running" ] && break; sleep 0.5; done
fi
if ! lpstat -v PDF >/dev/null 2>&1; then
  lpadmin -p PDF -v cups-pdf:/ -E -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
fi
lpadmin -d PDF
