#!/usr/bin/env bash
# Builds LP2546, makes the sample SQLite database beside it from src/schema.sql and
# stubs/sample.sql, and starts the program on it.
set -e
cd "$(dirname "$0")/.."
dotnet build src/LP2546.vbproj -c Release -v q -nologo
APP=src/bin/Release/net48
rm -f "$APP/LP2546.db"
cat src/schema.sql stubs/sample.sql | sqlite3 "$APP/LP2546.db"
cd "$APP"
MONO_IOMAP=all exec mono LP2546.exe "$@"
