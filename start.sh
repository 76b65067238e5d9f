#!/usr/bin/env bash
# Builds and starts the program with its stand-ins from stubs/ (see README.md).
set -e
cd "$(dirname "$0")"
dotnet build src -c Release -nologo -v q
python3 stubs/userassist.py
MONO_IOMAP=all mono src/bin/Release/net48/StartMenuFrequentPrograms.exe "$@"
