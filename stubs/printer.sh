#!/bin/sh
# Stand-in printer: Mono prints, and previews, only through a CUPS printer. This installs CUPS and
# its PDF printer if missing, starts the scheduler unless it runs, and adds the printer "PDF" as the
# default. Run as root, before the program or the tests: sh stubs/printer.sh (running it again is
# harmless). Printed jobs become PDF files in ~/PDF of the user who printed (root: /root/PDF).
set -e
if [ ! -x /usr/sbin/cupsd ] || [ ! -e /usr/lib/cups/backend/cups-pdf ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq --no-install-recommends cups printer-driver-cups-pdf >/dev/null
fi
lpstat -r 2>/dev/null | grep -q "is running" || /usr/sbin/cupsd
for i in $(seq 50); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.1; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
lpadmin -d PDF
lpstat -p PDF
