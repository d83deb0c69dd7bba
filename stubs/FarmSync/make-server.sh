#!/bin/sh
# Makes the synchronisation server replacement's database: <folder>/FarmSync.Example.mdb (a SQLite
# file) from BrisaLin/Database/{Schema,Queries,StaticData}.sql and Server.sql, when absent.
# Point FARMSYNC_DATA at <folder> for the ADODB replacement to find it.
# Usage: make-server.sh <folder>      (needs the sqlite3 command-line tool)
set -e
if [ $# -ne 1 ]; then
    echo "usage: $0 <folder>" >&2
    exit 2
fi
here=$(cd "$(dirname "$0")" && pwd)
sql="$here/../../BrisaLin/Database"
mkdir -p "$1"
db="$1/FarmSync.Example.mdb"
if [ ! -f "$db" ]; then
    tmp="$db.new"
    rm -f "$tmp"
    cat "$sql/Schema.sql" "$sql/Queries.sql" "$sql/StaticData.sql" "$here/Server.sql" | sqlite3 -bail "$tmp"
    mv "$tmp" "$db"
fi
