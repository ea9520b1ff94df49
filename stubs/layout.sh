#!/bin/bash
# Lays out a stand-in game folder in $1 around the program's bin folder: the stand-in tools
# (linker_pc.exe, 7za.exe) and libkernel32.so in bin, the two game executables beside bin,
# and the folders the program reads (Mods, raw, zone_source, zone/english).
set -e
here=$(cd "$(dirname "$0")" && pwd)
game=$1
mkdir -p "$game/bin" "$game/Mods" "$game/raw" "$game/zone_source" "$game/zone/english"
cp "$here/linker_pc.exe" "$here/7za.exe" "$game/bin/"
cc -shared -fPIC -o "$game/bin/libkernel32.so" "$here/kernel32.c"
for exe in iw3mp.exe iw3sp.exe; do cc -o "$game/$exe" "$here/game.c"; done
