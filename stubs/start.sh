#!/bin/bash
# Starts Mp3 Lyrics Finder ("app", the default) or the mobile client ("mobile") with its stand-ins:
# the stand-in lyrics server on 127.0.0.1 (port $PORT, 8080 unless set), http_proxy pointed at it,
# MONO_IOMAP=all for the programs' backslash paths, and the stand-in EvilLyrics folder where the
# desktop program looks for it. Needs a display: a desktop, or xvfb-run.
set -e
cd "$(dirname "$0")/.."
port=${PORT:-8080}
if [ "${1:-app}" = mobile ]; then
  project=src/Mobile/Mobile.csproj dir=src/Mobile/bin/Debug/net48 exe=Mobile.exe
else
  project=src/App.vbproj dir=src/bin/Debug/net48 exe=App.exe
fi
dotnet build -v q stubs/LyricsServer/LyricsServer.vbproj
dotnet build -v q $project
mono stubs/LyricsServer/bin/Debug/net48/LyricsServer.exe $port &
trap "kill $!" EXIT
[ "$exe" = Mobile.exe ] || sh stubs/evillyrics.sh $dir
cd $dir
http_proxy=http://127.0.0.1:$port MONO_IOMAP=all mono $exe
