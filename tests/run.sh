#!/usr/bin/env bash
# The test command: builds the program and the stand-ins, starts Xvfb with two screens and the
# live service stand-in, and runs the tests; the output is kept in .run/test/test.log.
cd "$(dirname "$0")/.."
export RUN=$PWD/.run/test LIVE_PORT=8792
rm -rf "$RUN/server" "$RUN/public" "$RUN/home" "$RUN/display"
mkdir -p "$RUN/home"
dotnet build -nologo -v q -clp:NoSummary tests/MILETRO.Tests || exit 1
# From here on the tests have a home of their own, so that nothing kept in the user's counts: Mono's
# file dialog, sent to a last folder that is gone, opens on a missing Desktop and asks about it for ever.
export NUGET_PACKAGES=${NUGET_PACKAGES:-$HOME/.nuget/packages} HOME=$RUN/home
# Xvfb takes a free display and writes its number once it accepts clients; -noreset keeps it from
# resetting when a client leaves, which made a test host's first connection fail now and then.
Xvfb -displayfd 3 -noreset +xinerama -screen 0 1280x800x24 -screen 1 1024x768x24 3>"$RUN/display" >/dev/null 2>&1 &
XVFB=$!
for i in $(seq 100); do [ -s "$RUN/display" ] && break; sleep 0.2; done
export DISPLAY=:$(cat "$RUN/display")
. stubs/setup.sh || exit 1
trap 'kill $LIVE_PID $XVFB; wait $XVFB' EXIT
export LIVE_DATA=$RUN/server
# A test still running after 3 minutes ends the run, which then names it, instead of holding it.
dotnet test --no-build --blame-hang-timeout 3m --blame-hang-dump-type none tests/MILETRO.Tests 2>&1 | tee "$RUN/test.log"
exit "${PIPESTATUS[0]}"
