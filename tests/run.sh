#!/usr/bin/env bash
# The test command: builds the program, the stand-ins and the tests, and runs the tests under Mono in
# a virtual X display, with what stubs/mono-env.sh sets. Run as root (the board's link lives in /dev).
set -e
cd "$(dirname "$0")/.."
. stubs/mono-env.sh
xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test tests/SXGA096Tests.vbproj "$@"
