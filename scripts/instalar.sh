#!/usr/bin/env bash
# Installs the Debian packages the build, the programs and the tests need (Mono, Xvfb, SQLite, ODBC).
set -e
PKGS="mono-devel xvfb xauth libmono-sqlite4.0-cil sqlite3 unixodbc libsqliteodbc"
missing=""
for p in $PKGS; do dpkg -s "$p" >/dev/null 2>&1 || missing="$missing $p"; done
if [ -n "$missing" ]; then
  export DEBIAN_FRONTEND=noninteractive
  apt-get update -qq
  apt-get install -y -qq $missing >/dev/null
fi
