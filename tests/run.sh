#!/usr/bin/env bash
# The test command: builds the program and the stand-ins, starts Xvfb with two screens and the
# live service stand-in, and runs the tests; the output is kept in .run/test/test.log.
cd "$(dirname "$0")/.."
export RUN=$PWD/.run/test LIVE_PORT=8792
rm -rf "$RUN/server" "$RUN/public"
mkdir -p "$RUN"
dotnet build -nologo -v q -clp:NoSummary tests/MILETRO.Tests || exit 1
Xvfb :77 +xinerama -screen 0 1280x800x24 -screen 1 1024x768x24 >/dev/null 2>&1 &
XVFB=$!
export DISPLAY=:77
. stubs/setup.sh || exit 1
trap 'kill $LIVE_PID $XVFB' EXIT
export LIVE_DATA=$RUN/server
dotnet test --no-build tests/MILETRO.Tests 2>&1 | tee "$RUN/test.log"
exit "${PIPESTATUS[0]}"
