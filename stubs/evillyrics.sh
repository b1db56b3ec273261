#!/bin/sh
# Stand-in for the EvilLyrics program's lyrics folder, with made-up lyrics. EvilLyrics.getLyric reads
# "C:\Program Files\EvilLyrics\Lyrics\<Letter>\<Artist> - <Title>.txt". Under Mono (MONO_IOMAP=all)
# a drive letter is never mapped: Exists looks the name up as one entry of the folder the program
# starts in, while reading the file turns the backslashes into folders, so both are laid out.
# Usage: evillyrics.sh [the folder the program starts in]
set -e
cd "${1:-.}"
mkdir -p 'C:\Program Files\EvilLyrics'
lay() {
  letter=$(printf %.1s "$1" | tr '[:lower:]' '[:upper:]')
  for s in '\' '/'; do
    mkdir -p "C:${s}Program Files${s}EvilLyrics${s}Lyrics${s}$letter"
    printf '%s\r\n' "$3" "$4" > "C:${s}Program Files${s}EvilLyrics${s}Lyrics${s}$letter${s}$1 - $2.txt"
  done
}
lay "Glass Harbor" "Salt and Static" "Static on the evening line" "Salt upon the window, yours and mine"
lay "Velvet Engine" "Don_t Stop the Clockwork" "Brass and springs beneath the floor" "Don't stop the clockwork anymore"
lay "Marlow Finch" "Winter Kettle" "Kettle singing on the stove" "Winter letters full of love"
