#!/bin/bash
# Printer stand-in (a device): CUPS with cups-pdf. Installs and starts CUPS and adds the queue
# $1 (default PDF); every job printed on it is written as a PDF into /var/spool/cups-pdf/<user>/.
set -e
Q=${1:-PDF}
if ! command -v cupsd >/dev/null || [ ! -x /usr/lib/cups/backend/cups-pdf ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq cups printer-driver-cups-pdf >/dev/null
fi
sed -i 's|^Out .*|Out /var/spool/cups-pdf/${USER}|' /etc/cups/cups-pdf.conf
up() { lpstat -r 2>/dev/null | grep -q "is running"; }
up || cupsd
for i in $(seq 30); do up && break; sleep 0.5; done
lpadmin -p "$Q" -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d "$Q"
echo "printer $Q ready, output in /var/spool/cups-pdf/$(id -un)/"
