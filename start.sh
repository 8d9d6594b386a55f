#!/usr/bin/env bash
# Starts EturanKanri with Mono from its own folder (the ini's relative folders are taken from
# there): on the current display, or under Xvfb when there is none.
cd "$(dirname "$0")"
[ -f src/bin/Debug/net48/EturanKanri.exe ] || dotnet build src/EturanKanri.vbproj -nologo -v q
cd src/bin/Debug/net48
export MONO_IOMAP=all
if [ -n "${DISPLAY:-}" ]; then exec mono EturanKanri.exe; else exec xvfb-run -a mono EturanKanri.exe; fi
