#!/usr/bin/env bash
# Installs what is missing (Debian packages), starts PostgreSQL, sets up the database, builds the
# program and its tests, and runs the tests under Xvfb with Mono.
set -euo pipefail
cd "$(dirname "$0")/.."
need=""
command -v mono >/dev/null || need="$need mono-devel"
[ -e /usr/lib/mono/4.5/System.Windows.Forms.dll ] || need="$need libmono-system-windows-forms4.0-cil"
command -v xvfb-run >/dev/null || need="$need xvfb xauth"
fc-list 2>/dev/null | grep -qi ipagothic || need="$need fonts-ipafont-gothic"
[ -x /usr/lib/postgresql/15/bin/postgres ] || need="$need postgresql"
fc-list 2>/dev/null | grep -qi "liberation sans" || need="$need fonts-liberation2"
command -v locale-gen >/dev/null || need="$need locales"
if [ -n "$need" ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
fi
# The Japanese locale (without it Mono writes Japanese text to standard output as "?")
if ! locale -a 2>/dev/null | grep -qx "ja_JP.utf8"; then
  sed -i 's/^# *\(ja_JP.UTF-8 UTF-8\)/\1/' /etc/locale.gen
  grep -qx "ja_JP.UTF-8 UTF-8" /etc/locale.gen || echo "ja_JP.UTF-8 UTF-8" >> /etc/locale.gen
  locale-gen >/dev/null
fi
pg_ctlcluster 15 main start 2>/dev/null || true
bash src/db/setup.sh
dotnet build tests/EturanKanri.Tests.vbproj -nologo -v q
export MONO_IOMAP=all LANG=ja_JP.UTF-8
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
# From the tests' build folder, as start.sh runs the program from its own: the ini's relative
# folders (BackupFolder .\db\ and the like) are taken from the current directory.
cd tests/bin/Debug/net48
timeout 1800 xvfb-run -a mono "$runner" EturanKanri.Tests.dll -noshadow -parallel none
