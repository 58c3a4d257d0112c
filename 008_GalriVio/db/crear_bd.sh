#!/bin/sh
# Makes what GalriVio needs beside its exe, each only when missing: DadesLocals.mdb, galrivio.ini
# (line 1 the main database, line 2 the font size) and the main database galrivio.ini names. The
# database files are SQLite files made with the sqlite3 CLI from the scripts beside this one; the
# program opens them through the OleDb stand-in (stubs/OleDb). The main database's invoice folders
# (CONFIG RUTA_FACTURES_*) are set to TARGET_DIR/factures/*.
# Usage: crear_bd.sh TARGET_DIR      (TARGET_DIR = the folder of GalriVio.exe)
set -e
DIR=$(cd "${1:?usage: crear_bd.sh TARGET_DIR}" && pwd)
SQL=$(cd "$(dirname "$0")" && pwd)

crear() {   # crear FILE SCRIPT [SQL...]: runs SCRIPT into a new FILE, in one go or not at all
    rm -f "$1.nou"
    { cat "$2"; shift 2; for S in "$@"; do echo "$S"; done; } | sqlite3 -bail "$1.nou"
}

if [ ! -f "$DIR/DadesLocals.mdb" ]; then
    crear "$DIR/DadesLocals.mdb" "$SQL/DadesLocals.sql"
    mv "$DIR/DadesLocals.mdb.nou" "$DIR/DadesLocals.mdb"
fi
if [ ! -f "$DIR/galrivio.ini" ]; then
    printf '%s\r\n%s\r\n' "$DIR/GalriVio.mdb" 8 > "$DIR/galrivio.ini"
fi
BD=$(head -n 1 "$DIR/galrivio.ini" | tr -d '\r')
if [ ! -f "$BD" ]; then
    F="$DIR/factures"
    mkdir -p "$F/entrada" "$F/logs" "$F/errors" "$F/historic"
    crear "$BD" "$SQL/GalriVio.sql" \
        "UPDATE CONFIG SET VALOR_CFG = '$F/entrada' WHERE PARAMETRE_CFG = 'RUTA_FACTURES_IN';" \
        "UPDATE CONFIG SET VALOR_CFG = '$F/logs' WHERE PARAMETRE_CFG = 'RUTA_FACTURES_LOGS';" \
        "UPDATE CONFIG SET VALOR_CFG = '$F/errors' WHERE PARAMETRE_CFG = 'RUTA_FACTURES_ERROR';" \
        "UPDATE CONFIG SET VALOR_CFG = '$F/historic' WHERE PARAMETRE_CFG = 'RUTA_FACTURES_HIST';"
    mv "$BD.nou" "$BD"
fi
