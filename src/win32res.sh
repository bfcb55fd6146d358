#!/bin/bash
# Writes the text file $1 as the Win32 resource file $2 that the compiler embeds: an empty
# entry, then one entry of type 0xEBB and name 101 holding the file's bytes, padded to 4 bytes.
set -e
size=$(stat -c %s "$1")
le32() { printf "\\\\x%02x\\\\x%02x\\\\x%02x\\\\x%02x" $(($1 & 255)) $(($1 >> 8 & 255)) $(($1 >> 16 & 255)) $(($1 >> 24 & 255)); }
{
    printf '\x00\x00\x00\x00\x20\x00\x00\x00\xff\xff\x00\x00\xff\xff\x00\x00'
    head -c 16 /dev/zero
    printf "$(le32 "$size")"
    printf '\x20\x00\x00\x00\xff\xff\xbb\x0e\xff\xff\x65\x00\x00\x00\x00\x00\x30\x00\x00\x00'
    head -c 8 /dev/zero
    cat "$1"
    head -c $(((4 - size % 4) % 4)) /dev/zero
} > "$2"
