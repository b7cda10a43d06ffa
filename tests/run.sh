#!/usr/bin/env bash
# Builds everything (Shredder.slnx) and runs all the tests. Needs a display (DISPLAY).
# The free-space wipe's test runs only on a small loop-mounted drive named by WIPE_TEST_DRIVE
# (made by .ci/run; never "/" or a real disk).
set -eu
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build Shredder.slnx
dotnet test Shredder.slnx --no-build --logger "console;verbosity=normal" "$@"
