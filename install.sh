#!/usr/bin/env bash
# One-time install of what torbeMex needs on Debian: Mono with Windows Forms, the display and
# fonts for Japanese, the ja_JP.UTF-8 locale, a C compiler for the INI stand-in, and CUPS with
# the cups-pdf printer.
set -euo pipefail
export DEBIAN_FRONTEND=noninteractive
apt-get update
apt-get install -y mono-devel libmono-system-windows-forms4.0-cil libmono-system-data4.0-cil \
    libmono-i18n4.0-all libgdiplus xvfb xauth fonts-noto-cjk fonts-ipafont-gothic fonts-ipafont-mincho locales gcc procps \
    cups cups-client printer-driver-cups-pdf poppler-utils
localedef -i ja_JP -f UTF-8 ja_JP.UTF-8
