#!/usr/bin/env bash
# Stand-in for a printer: CUPS with a cups-pdf queue named PDF as the default printer, so that
# System.Drawing.Printing under Mono prints to a PDF file one can look at.
# Printed files land in $PRINTER_OUT (default /var/spool/cups-pdf/out), one file per job, named
# <title>-job_<id>.pdf. Run as root; safe to run again.
set -e
OUT="${PRINTER_OUT:-/var/spool/cups-pdf/out}"

if ! command -v cupsd >/dev/null || [ ! -x /usr/lib/cups/backend/cups-pdf ]; then
    apt-get install -y cups printer-driver-cups-pdf >/dev/null \
        || { apt-get update >/dev/null && apt-get install -y cups printer-driver-cups-pdf >/dev/null; }
fi

mkdir -p "$OUT"
chmod 1777 "$OUT"
# Every job, whoever prints it, goes to $OUT; the job id in the name keeps jobs apart.
sed -i -e "s|^#\?Out .*|Out $OUT|" -e "s|^#\?AnonDirName .*|AnonDirName $OUT|" \
       -e "s|^#\?Label .*|Label 1|" /etc/cups/cups-pdf.conf

if ! lpstat -r 2>/dev/null | grep -q "is running"; then
    cupsd
    for _ in $(seq 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
fi

lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
cupsenable PDF
cupsaccept PDF
echo "printer PDF ready: printed files go to $OUT"
