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
# Debian's libgdiplus draws text through Pango, which ignores Graphics.PageUnit, so reports laid out in
# inches come out wrong. Build the same Debian source with its cairo text backend beside it;
# scripts/services.sh points Mono at it (MONO_CONFIG).
GDIP=/opt/eltalio-gdiplus
if [ ! -f $GDIP/lib/libgdiplus.so.0 ]; then
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq dpkg-dev build-essential libcairo2-dev libglib2.0-dev libjpeg-dev >/dev/null
  src=$(mktemp -d); mkdir -p $src/parts $src/lists/partial
  sed 's/^Types: deb$/Types: deb-src/' /etc/apt/sources.list.d/debian.sources > $src/parts/src.sources
  apt_src="-o Dir::Etc::SourceList=/dev/null -o Dir::Etc::SourceParts=$src/parts -o Dir::State::Lists=$src/lists"
  apt-get $apt_src update -qq
  (cd $src && apt-get $apt_src source -qq libgdiplus >/dev/null 2>&1)
  cd $src/libgdiplus-*/
  # Its DrawString converts the layout rectangle to device units twice for the clip, so text drawn into
  # a rectangle in inches is clipped away; clip with the rectangle as given.
  sed -i 's/gdip_cairo_rectangle (graphics, rc->X, rc->Y, rc->Width, rc->Height, TRUE)/gdip_cairo_rectangle (graphics, rc_org->X, rc_org->Y, rc_org->Width, rc_org->Height, TRUE)/' src/text-cairo.c
  ./configure -q --prefix=$GDIP >/dev/null
  sed -i 's/-Werror[^ ]*//g' src/Makefile
  make -s -j"$(nproc)" -C src >/dev/null 2>&1 && make -s -C src install >/dev/null
  cd / && rm -rf $src
fi
sed "s|target=\"[^\"]*libgdiplus[^\"]*\"|target=\"$GDIP/lib/libgdiplus.so.0\"|" /etc/mono/config > $GDIP/mono.config
command -v dotnet >/dev/null || { echo "the .NET SDK (dotnet) is needed" >&2; exit 1; }
sed -i 's|^#\?Out .*|Out /var/spool/cups-pdf/${USER}|; s|^#\?AnonDirName .*|AnonDirName /var/spool/cups-pdf/ANONYMOUS|' /etc/cups/cups-pdf.conf
pgrep -x cupsd >/dev/null || /usr/sbin/cupsd
for i in $(seq 1 50); do lpstat -r >/dev/null 2>&1 && break; sleep 0.2; done
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF
lpoptions -p PDF -o media=Letter >/dev/null
# Mono takes the paper from the PPD's default page size.
lpadmin -p PDF -o PageSize=Letter
