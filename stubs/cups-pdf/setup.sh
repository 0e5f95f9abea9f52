#!/bin/bash
# Stand-in printer (there is no printer here): a CUPS queue "PDF" of Debian's cups-pdf, the
# default queue, that writes every print job as a PDF file into the folder this script prints.
# Starts cupsd if it isn't running; safe to run again. Runs as root (CI, or a test that prints).
set -e
out=/var/spool/cups-pdf/out
conf=/etc/cups/cups-pdf.conf
mkdir -p "$out"
chmod 1777 "$out"
grep -q "^Out $out\$" "$conf" || sed -i "s|^#\?Out .*|Out $out|" "$conf"
grep -q "^AnonDirName $out\$" "$conf" || sed -i "s|^#\?AnonDirName .*|AnonDirName $out|" "$conf"
if ! lpstat -r 2>/dev/null | grep -q "is running"; then
    mkdir -p /run/cups
    setsid cupsd -f </dev/null >/dev/null 2>&1 &
    for i in $(seq 100); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.1; done
fi
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
echo "$out"
