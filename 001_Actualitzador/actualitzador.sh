#!/bin/sh
# Starts the updater (Actualitzador.exe) on this machine, making first what is missing beside it:
#  - updater.ini: 1 data/actualitzador/origen (the folder of the version to publish), 2 data/actualitzador/desti
#    (the install folder), 3 the main database, 4 no installer, 5 the program to start afterwards (GalriVio);
#  - DadesLocals.mdb (from 008_GalriVio/db/DadesLocals.sql), which the updater opens before the main database;
#  - the main database: the one GalriVio's galrivio.ini names, made by 008_GalriVio/db/crear_bd.sh when missing,
#    so that the updater and GalriVio share GALRIVIO_VERSIO and GALRIVIO_USERS.
# GALRIVIO_INICI may name another program for line 5 (when updater.ini is written).
set -e
ARREL=$(cd "$(dirname "$0")/.." && pwd)
EXE="$ARREL/001_Actualitzador/src/bin/Debug/net48"
GV="$ARREL/008_GalriVio/src/bin/Debug/net48"
DADES="$ARREL/data/actualitzador"

[ -f "$EXE/Actualitzador.exe" ] || dotnet build "$ARREL/001_Actualitzador/src/Actualitzador.vbproj" -nologo -v q
mkdir -p "$GV" "$DADES/origen" "$DADES/desti"
sh "$ARREL/008_GalriVio/db/crear_bd.sh" "$GV"
[ -f "$EXE/DadesLocals.mdb" ] || sqlite3 -bail "$EXE/DadesLocals.mdb" < "$ARREL/008_GalriVio/db/DadesLocals.sql"
if [ ! -f "$EXE/updater.ini" ]; then
    printf '%s\r\n' "$DADES/origen" "$DADES/desti" "$(head -n 1 "$GV/galrivio.ini" | tr -d '\r')" "" \
        "${GALRIVIO_INICI:-$GV/GalriVio.exe}" > "$EXE/updater.ini"
fi

cd "$EXE"
export MONO_IOMAP=all
# GalriVio, started afterwards, is made for a comma-decimal culture (its number boxes take the comma as the decimal mark).
export LANG=ca_ES.UTF-8
if [ -n "$DISPLAY" ]; then
    exec mono Actualitzador.exe
fi
# Without a display: one Xvfb for the updater and the program it starts. The pipe to cat stays open while the
# started program (which inherits the updater's output) runs, so xvfb-run keeps the display until it ends.
exec xvfb-run -a -s "-screen 0 1280x1024x24" sh -c 'mono Actualitzador.exe | cat'
