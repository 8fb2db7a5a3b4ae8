#!/bin/bash
# Starts GARVEFEN.exe from the output folder under Mono (run tests/run.sh or
# `dotnet build GARVEFEN.slnx` first).
cd "$(dirname "$0")/bin"
export MONO_IOMAP=all
exec mono GARVEFEN.exe "$@"
