#!/usr/bin/env bash
# Starts EturanKanri with Mono from its own folder (the ini's relative folders are taken from
# there), in a Japanese locale as on the system it was written for (dates such as 令和6年4月1日
# are parsed in the current culture): on the current display, or under Xvfb when there is none.
# Mono runs under a copy of its binary named after the program, so that the process carries the
# program's name and the double-start check in Sub Main sees a second copy.
cd "$(dirname "$0")"
[ -f src/bin/Debug/net48/EturanKanri.exe ] || dotnet build src/EturanKanri.vbproj -nologo -v q
cd src/bin/Debug/net48
[ -x EturanKanri ] || cp "$(readlink -f "$(command -v mono)")" EturanKanri
export MONO_IOMAP=all LANG=ja_JP.UTF-8
if [ -n "${DISPLAY:-}" ]; then exec ./EturanKanri EturanKanri.exe; else exec xvfb-run -a ./EturanKanri EturanKanri.exe; fi
