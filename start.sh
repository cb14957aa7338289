#!/usr/bin/env bash
# Starts AlviRel: PostgreSQL with its databases (made when missing), the build, the update FTP
# server (serving the built AlviRel.exe), then the program on the display, or on Xvfb when there is none.
set -eu
cd "$(dirname "$0")"
bash db/setup.sh
dotnet build -nologo -v q src/AlviRel.vbproj
OUT=src/bin/Debug/net48
FTP=/tmp/alvirel-ftp
mkdir -p "$FTP" && cp "$OUT/AlviRel.exe" "$FTP/"
pgrep -f "pyftpdlib -p 2121" >/dev/null ||
  (setsid /usr/bin/python3 -m pyftpdlib -p 2121 -u FTP_USER -P FTP_PASSWORD -d "$FTP" >/dev/null 2>&1 &)
export MONO_IOMAP=all FONTCONFIG_FILE="$PWD/src/fonts.conf"
cd "$OUT"
if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a -s "-screen 0 1280x1024x24" mono AlviRel.exe; fi
exec mono AlviRel.exe
