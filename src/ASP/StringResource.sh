#!/usr/bin/env bash
# Writes the compiled pages' string resource: the UTF-8 block in StringResource.txt as a Win32
# .res file holding one resource of type 0xEBB, name 101, which ReadStringResource reads.
#   StringResource.sh <StringResource.txt> <out.res>
set -eu
src=$1 out=$2
n=$(stat -c %s "$src")
byte() { printf "\\x$(printf %02x "$1")"; }
le32() { byte $(($1 & 255)); byte $((($1 >> 8) & 255)); byte $((($1 >> 16) & 255)); byte $((($1 >> 24) & 255)); }
zeros() { head -c "$1" /dev/zero; }
{
  # the empty entry that starts a .res file
  le32 0; le32 32; printf '\xff\xff\x00\x00\xff\xff\x00\x00'; zeros 16
  # DataSize, HeaderSize, type 0xEBB, name 101, DataVersion, MemoryFlags, LanguageId, Version, Characteristics
  le32 "$n"; le32 32; printf '\xff\xff\xbb\x0e\xff\xff\x65\x00'; le32 0; printf '\x30\x00\x00\x00'; le32 0; le32 0
  cat "$src"
  zeros $(((4 - n % 4) % 4))
} > "$out"
