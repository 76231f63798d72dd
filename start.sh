#!/bin/bash
# Starts the program: MariaDB with the schema, a virtual display when there is none, then the program.
cd "$(dirname "$0")"
./db.sh || exit 1
[ -f src/bin/Debug/net48/GalneNia.exe ] || dotnet build src/App.vbproj || exit 1
if [ -z "$DISPLAY" ]; then
  Xvfb :77 -screen 0 1280x900x24 -nolisten tcp >/dev/null 2>&1 &
  export DISPLAY=:77
  sleep 2
fi
cd src/bin/Debug/net48 && MONO_IOMAP=all exec mono GalneNia.exe
