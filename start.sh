#!/usr/bin/env bash
# Starts the program on this display with the stand-ins from stubs/ (see README.md).
cd "$(dirname "$0")"
dotnet build -nologo -v q -clp:NoSummary src/MILETRO.vbproj >/dev/null || exit 1
. stubs/setup.sh || exit 1
trap 'kill $LIVE_PID' EXIT
library=$RUN/server/library
if [ -z "$(ls -A "$library")" ]; then
    printf 'Welcome to the live service\n' > "$library/Welcome.pptx"
    printf 'Sunrise over the hills\n' > "$library/Sunrise.jpg"
    printf 'Opening song lyrics\n' > "$library/Opening.txt"
fi
mono src/bin/Debug/net48/MILETRO.exe "$@"
