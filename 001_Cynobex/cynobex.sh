#!/usr/bin/env bash
# Starts the till under Mono. Builds it when needed and, as the installer did, creates the data
# folder ~/Cynobex2 (on Mono, My Documents is $HOME) with the database from src/daten26.sql, an
# empty protokoll.txt and the folder Finanzberichte, when they are missing.
set -e
cd "$(dirname "$0")/src"
[ -f bin/Debug/net48/Cynobex.exe ] || dotnet build
daten="$HOME/Cynobex2"
mkdir -p "$daten/Finanzberichte"
[ -f "$daten/daten26.mdb" ] || sqlite3 "$daten/daten26.mdb" < daten26.sql
[ -f "$daten/protokoll.txt" ] || : > "$daten/protokoll.txt"
cd bin/Debug/net48
LANG=de_DE.UTF-8 MONO_IOMAP=all exec mono Cynobex.exe
