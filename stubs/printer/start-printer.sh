#!/usr/bin/env bash
# Stand-in for the printer: CUPS with the cups-pdf printer "PDF" as the default, so the print
# dialog offers PDF and a print becomes a PDF file in ~/PDF. Installs it when missing and starts
# cupsd when it is not running.
set -euo pipefail
if ! command -v cupsd >/dev/null || [ ! -e /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd ]; then
    export DEBIAN_FRONTEND=noninteractive
    apt-get update && apt-get install -y cups cups-client printer-driver-cups-pdf
fi
if ! pgrep -x cupsd >/dev/null; then
    cupsd
    for _ in $(seq 1 50); do lpstat -r 2>/dev/null | grep -q "^scheduler is running" && break; sleep 0.2; done
fi
if ! lpstat -p PDF >/dev/null 2>&1; then
    lpadmin -p PDF -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd -E
fi
lpadmin -d PDF
