#!/usr/bin/env bash
# Makes a fresh test database, builds the program and its tests, then runs the tests on a
# virtual display. ALVIREL_TEST_DB names another test database; arguments pick tests by name.
set -eu
cd "$(dirname "$0")/.."
DB=${ALVIREL_TEST_DB:-FIBO_TEST}
bash db/setup.sh "$DB" "${DB/FIBO/CustSupp}" fresh
flock /tmp/alvirel-build.lock dotnet build -nologo -v q tests/AlviRel.Tests/AlviRel.Tests.vbproj
RUN=$(mktemp -d); trap 'rm -rf "$RUN"' EXIT
flock /tmp/alvirel-build.lock cp -r tests/AlviRel.Tests/bin/Debug/net48/. "$RUN"
sed -i "s/FIBO_TEST/$DB/; s/CustSupp_TEST/${DB/FIBO/CustSupp}/" "$RUN/AlviRel.Tests.ini"
export FONTCONFIG_FILE="$PWD/src/fonts.conf"
cd "$RUN"
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono AlviRel.Tests.exe "$@"
