#!/bin/sh
# Builds essaiTrend and starts it with the window named by the first argument (Form2 by default),
# under Xvfb where there is no display. A PDF printer (cups-pdf) stands in for a real printer.
set -e
cd "$(dirname "$0")"
./setup.sh mono-devel libmono-system-windows-forms4.0-cil libgdiplus xvfb xauth cups cups-pdf
dotnet build src
if ! lpstat -d 2>/dev/null | grep -q PDF; then
    pgrep -x cupsd >/dev/null || cupsd
    lpadmin -p PDF -v cups-pdf:/ -E -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
    lpadmin -d PDF
fi
if [ -n "$DISPLAY" ]; then exec mono src/bin/Debug/net48/essaiTrend.exe "$@"; fi
exec xvfb-run -a mono src/bin/Debug/net48/essaiTrend.exe "$@"
