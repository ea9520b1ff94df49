#!/bin/bash
# Builds the program, lays out a stand-in game folder in build/game and starts the program from
# its bin folder, as its users do (under xvfb-run where there is no display).
set -e
cd "$(dirname "$0")"
dotnet build src -c Release -o build/game/bin
bash stubs/layout.sh build/game
cd build/game/bin
export MONO_IOMAP=all
if [ -n "$DISPLAY" ]; then exec mono MoDBuilder.exe; else exec xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" mono MoDBuilder.exe; fi
