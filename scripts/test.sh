#!/usr/bin/env bash
# Installs what is missing, starts MariaDB and creates the tests' database afresh from db/ (the "TorriTix"
# connection string of tests/Torritix.Roster.Tests/App.config), builds the solution and runs the tests under Mono.
# Ends with "N passed, N failed"; exits non-zero when the build or a test fails.
set -u
cd "$(dirname "$0")/.."
need=()
command -v mono >/dev/null || need+=(mono-complete)
command -v Xvfb >/dev/null || need+=(xvfb)
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null || exit 1
fi
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :91 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  xvfb=$!; trap 'kill $xvfb 2>/dev/null' EXIT
  export DISPLAY=:91
fi
. scripts/mariadb.sh
mariadb_ready tests/Torritix.Roster.Tests/App.config fresh || exit 1
# The screens' saved choices (ControlState, under the user's application data) start afresh with the database.
export MONO_IOMAP=all XDG_CONFIG_HOME=$(mktemp -d)
dotnet build TorritixRoster.sln -nologo -v q || exit 1
runner=$(ls "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
out=$(mktemp)
# The tests run in their own app domain, so that they read Torritix.Roster.Tests.dll.config (the connection string).
timeout 2400 mono "$runner" tests/Torritix.Roster.Tests/bin/Debug/net48/Torritix.Roster.Tests.dll -nologo | tee "$out"
rc=${PIPESTATUS[0]}
total=$(grep -oE 'Total: [0-9]+' "$out" | tail -1 | grep -oE '[0-9]+')
failed=$(grep -oE 'Failed: [0-9]+' "$out" | tail -1 | grep -oE '[0-9]+')
errors=$(grep -oE 'Errors: [0-9]+' "$out" | tail -1 | grep -oE '[0-9]+')
skipped=$(grep -oE 'Skipped: [0-9]+' "$out" | tail -1 | grep -oE '[0-9]+')
total=${total:-0}; failed=$(( ${failed:-0} + ${errors:-0} )); skipped=${skipped:-0}
echo "$((total - failed - skipped)) passed, $failed failed, $skipped skipped"
[ "$rc" -eq 0 ] && [ "$total" -gt 0 ] || exit 1
