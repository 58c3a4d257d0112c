#!/bin/sh
# Starts GalriVio on this machine: builds it when GalriVio.exe is missing, makes beside the exe what is missing
# (DadesLocals.mdb, galrivio.ini and the main database it names: 008_GalriVio/db/crear_bd.sh), then runs it
# under Mono, inside Xvfb when there is no display. The first user is ADMIN, password ADMIN.
set -e
ARREL=$(cd "$(dirname "$0")/.." && pwd)
EXE="$ARREL/008_GalriVio/src/bin/Debug/net48"

[ -f "$EXE/GalriVio.exe" ] || dotnet build "$ARREL/008_GalriVio/src/GalriVio.vbproj" -nologo -v q
# A main database that can't be made (galrivio.ini naming an unreachable place) leaves GalriVio to start OFFLINE.
sh "$ARREL/008_GalriVio/db/crear_bd.sh" "$EXE" || echo "galrivio.sh: the databases could not all be made; GalriVio starts OFFLINE" >&2

cd "$EXE"
export MONO_IOMAP=all
# The program is made for a comma-decimal culture (its number boxes take the comma as the decimal mark).
export LANG=ca_ES.UTF-8
if [ -n "$DISPLAY" ]; then
    exec mono GalriVio.exe "$@"
fi
exec xvfb-run -a -s "-screen 0 1280x1024x24" mono GalriVio.exe "$@"
