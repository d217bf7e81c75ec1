#!/usr/bin/env bash
# Starts the Roster program under Mono: bash scripts/start.sh [Appointments|Administration]
# Starts MariaDB when it is not running and creates the program's database and login from db/ when missing.
# Starts CUPS when it is not running and adds the PDF printer as the default when there is no printer.
set -u
cd "$(dirname "$0")/.."
command -v mono >/dev/null || { apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete >/dev/null; } || exit 1
# The printer: when the machine has none, a PDF printer (CUPS-PDF, Debian's cups and printer-driver-cups-pdf) stands in for the device.
[ -x /usr/sbin/cupsd ] && [ -f /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd ] || { apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq cups printer-driver-cups-pdf >/dev/null; } || exit 1
pgrep -x cupsd >/dev/null || /usr/sbin/cupsd || exit 1
if [ -z "$(lpstat -e 2>/dev/null)" ]; then
  lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd && lpadmin -d PDF || exit 1
fi
. scripts/mariadb.sh
mariadb_ready src/App.config || exit 1
export MONO_IOMAP=all
dotnet build src/TorritixRoster.vbproj -nologo -v q || exit 1
exe=src/bin/Debug/net48/TorritixRoster.exe
[ -f "$exe" ] || { echo "start: the start (Sub Main) is not in the build yet; see README.md"; exit 1; }
exec mono "$exe" "$@"
