#!/usr/bin/env bash
# Starts YosoZaiko under Mono: builds it, lays out the working folder (default ./work, or the folder given)
# with the paths the program names (C:/YosoZaiko/DB with a new database when there is none, C:/YosoZaiko/薬価基準,
# C:/YosoZaiko/出力, the link c: -> C:, Help/) and runs the program there, under its own Xvfb when there is no DISPLAY.
set -e
here=$(cd "$(dirname "$0")" && pwd)
work=${1:-$here/work}
dotnet build "$here/src" -nologo -v q
mkdir -p "$work/C:/YosoZaiko/DB" "$work/C:/YosoZaiko/薬価基準" "$work/C:/YosoZaiko/出力"
[ -e "$work/c:" ] || ln -s "C:" "$work/c:"
db="$work/C:/YosoZaiko/DB/YosoZaiko.accdb"
[ -f "$db" ] || sqlite3 "$db" < "$here/src/DB/YosoZaiko.sql"
cp -r "$here/Help" "$work/"
cd "$work"
if [ -z "${DISPLAY:-}" ]; then
    Xvfb :97 -screen 0 1280x1024x24 -noreset & xvfb=$!
    export DISPLAY=:97
    sleep 1
fi
MONO_IOMAP=all mono "$here/src/bin/Debug/net48/YosoZaiko.exe" || status=$?
[ -z "${xvfb:-}" ] || kill "$xvfb"
exit ${status:-0}
