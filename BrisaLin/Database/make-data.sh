#!/bin/sh
# Makes the BrisaLin data folder that PROGRAMDATA points at (GetAppDataPath() = %PROGRAMDATA%\BrisaLin\):
#   <folder>/BrisaLin/Database/BrisaLin.mdb  the database (a SQLite file, see stubs/ADODB), built from
#                                            Schema.sql, Queries.sql and StaticData.sql when absent
#   <folder>/BrisaLin/Grids/                 grid layouts (the start lists it)
#   <folder>/BrisaLin/Settings.xml           the settings file, empty: ClsSettings fills in its defaults
# An existing database or settings file is left as it is.
# Usage: make-data.sh <folder>      (needs the sqlite3 command-line tool)
set -e
if [ $# -ne 1 ]; then
    echo "usage: $0 <folder>" >&2
    exit 2
fi
here=$(cd "$(dirname "$0")" && pwd)
root="$1/BrisaLin"
mkdir -p "$root/Database" "$root/Grids"
db="$root/Database/BrisaLin.mdb"
if [ ! -f "$db" ]; then
    tmp="$db.new"
    rm -f "$tmp"
    cat "$here/Schema.sql" "$here/Queries.sql" "$here/StaticData.sql" | sqlite3 -bail "$tmp"
    mv "$tmp" "$db"
fi
if [ ! -f "$root/Settings.xml" ]; then
    printf '<?xml version="1.0" encoding="utf-8"?>\n<Settings />\n' > "$root/Settings.xml"
fi
