#!/usr/bin/env bash
# Installs what is needed from Debian's packages, builds the program and its tests, runs the tests.
set -euo pipefail
cd "$(dirname "$0")"
need="mono-devel libmono-system-windows-forms4.0-cil libmono-sqlite4.0-cil libmono-system-web4.0-cil xvfb xauth fonts-ipafont-gothic lhasa gcc"
if ! dpkg -s $need >/dev/null 2>&1; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
fi
dotnet build tests/TordeVio.Tests/TordeVio.Tests.vbproj -nologo -v q
# The runner goes beside the tests, so that their base folder is the one that holds the program's HtMdb.
cp ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/* tests/TordeVio.Tests/bin/
log=$(mktemp)
status=0
# The tests run with the program's fonts and layout, as the README's start command does.
FONTCONFIG_FILE="$PWD/TordeVio/fonts.conf" MONO_MWF_SCALING=disable MONO_IOMAP=all LANG=ja_JP.UTF-8 timeout 1800 xvfb-run -a -s "-screen 0 1280x1024x24" \
  mono tests/TordeVio.Tests/bin/xunit.console.exe tests/TordeVio.Tests/bin/TordeVio.Tests.dll -parallel none -noappdomain \
  | tee "$log" || status=$?
# The runner's summary as a plain closing line.
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "$log" |
  { read -r total errors failed skipped && echo "$((total - failed - skipped)) passed, $((failed + errors)) failed, $skipped skipped"; }
rm -f "$log"
exit $status
