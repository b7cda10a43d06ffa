#!/usr/bin/env bash
# Builds everything (Shredder.slnx) and runs all the tests. Needs a display (DISPLAY).
set -eu
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet test Shredder.slnx --logger "console;verbosity=normal" "$@"
