#!/bin/sh
# Starts CUPS with a PDF printer (Debian's cups-pdf) as the default printer, so that printing has a
# printer on this machine; Mono's printing finds none without one.
set -e
pgrep -x cupsd >/dev/null || /usr/sbin/cupsd
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
