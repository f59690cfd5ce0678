#!/usr/bin/env bash
# Installs what a fresh Debian machine lacks to build, run and test EltaLio Core, and sets up the
# CUPS PDF printer as the default printer (its PDFs land in /var/spool/cups-pdf/<user>).
set -e
need=""
for p in mono-complete xvfb xauth cups printer-driver-cups-pdf python3-aiosmtpd poppler-utils libsqlite3-0 libgdiplus; do
  dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
fi
command -v dotnet >/dev/null || { echo "the .NET SDK (dotnet) is needed" >&2; exit 1; }
sed -i 's|^#\?Out .*|Out /var/spool/cups-pdf/${USER}|; s|^#\?AnonDirName .*|AnonDirName /var/spool/cups-pdf/ANONYMOUS|' /etc/cups/cups-pdf.conf
pgrep -x cupsd >/dev/null || /usr/sbin/cupsd
for i in $(seq 1 50); do lpstat -r >/dev/null 2>&1 && break; sleep 0.2; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
