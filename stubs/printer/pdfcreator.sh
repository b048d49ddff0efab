#!/usr/bin/env bash
# Stand-in for the Windows printer "PDFCreator", the protocol's default print profile
# (ClsOptPrg.PrintProfil): a CUPS print queue of that name. Run once as root; it installs
# Debian's cups and printer-driver-cups-pdf, starts cupsd and adds the queue.
set -euo pipefail
export DEBIAN_FRONTEND=noninteractive
apt-get install -y --no-install-recommends cups printer-driver-cups-pdf
pgrep -x cupsd >/dev/null || /usr/sbin/cupsd
for i in $(seq 1 20); do lpstat -r >/dev/null 2>&1 && break; sleep 0.5; done
lpadmin -p PDFCreator -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
lpstat -p PDFCreator
