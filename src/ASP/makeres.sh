#!/bin/bash
# Writes the text file $1 as Win32 resource 101 (type 0xEBB) into the .res file $2: an empty entry first,
# then a 32-byte header, the data, and zeros up to a multiple of 4. All numbers little-endian.
size=$(wc -c < "$1")
dword() { printf "$(printf '\\%03o\\%03o\\%03o\\%03o' $(($1 & 255)) $(($1 >> 8 & 255)) $(($1 >> 16 & 255)) $(($1 >> 24 & 255)))"; }
{
  dword 0; dword 32; dword 65535; dword 65535; head -c 16 /dev/zero
  dword "$size"; dword 32; dword $((0x0EBBFFFF)); dword $((0x0065FFFF)); head -c 16 /dev/zero
  cat "$1"; head -c $(((4 - size % 4) % 4)) /dev/zero
} > "$2"
