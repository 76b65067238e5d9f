#!/usr/bin/env bash
# Builds and starts the program with its stand-ins from stubs/ (see README.md): the UserAssist
# records, and the update server on 127.0.0.1:8765, which the built .exe.config points at.
set -e
cd "$(dirname "$0")"
dotnet build src -c Release -nologo -v q
python3 stubs/userassist.py
python3 -m http.server 8765 --bind 127.0.0.1 --directory stubs/update-server > /dev/null 2>&1 &
trap 'kill $!' EXIT
sed -i 's#<value>.*</value>#<value>http://127.0.0.1:8765/</value>#' src/bin/Release/net48/StartMenuFrequentPrograms.exe.config
MONO_IOMAP=all mono src/bin/Release/net48/StartMenuFrequentPrograms.exe "$@"
