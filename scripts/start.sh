#!/usr/bin/env bash
# Starts the Roster program under Mono: bash scripts/start.sh [Appointments|Administration]
# Starts MariaDB when it is not running and creates the program's database and login from db/ when missing.
set -u
cd "$(dirname "$0")/.."
command -v mono >/dev/null || { apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete >/dev/null; } || exit 1
. scripts/mariadb.sh
mariadb_ready src/App.config || exit 1
export MONO_IOMAP=all
dotnet build src/TorritixRoster.vbproj -nologo -v q || exit 1
exe=src/bin/Debug/net48/TorritixRoster.exe
[ -f "$exe" ] || { echo "start: the start (Sub Main) is not in the build yet; see README.md"; exit 1; }
exec mono "$exe" "$@"
