#!/usr/bin/env bash
# Builds the sample databases from beispieldaten.sql as SQLite files, which the Access stand-in
# (AccessSqlite.vb) opens: hpr5db2.accdb and hprhn.mdb in the program's data folder
# (<getProgramData()>\Daten), and the sample client database, by default ~/HPR-Beispiel/Beispiel.mdb
# (a path without spaces: the program takes DB= up to the end of its argument).
#   bash stubs/beispieldaten.sh [client database] [data folder]
set -euo pipefail
mandant=${1:-"$HOME/HPR-Beispiel/Beispiel.mdb"}
daten=${2:-"/usr/share/Qualelio Information GmbH/HPR Pensionsrückstellung/6.5/Daten"}
mkdir -p "$daten" "$(dirname "$mandant")"
rm -f "$mandant" "$daten/hpr5db2.accdb" "$daten/hprhn.mdb"
{
  echo "ATTACH '$daten/hpr5db2.accdb' AS rt; ATTACH '$daten/hprhn.mdb' AS rtn; BEGIN;"
  cat "$(dirname "$0")/beispieldaten.sql"
  for y in $(seq 1930 2050); do
    if [ "$y" -le 2015 ]; then
      for s in M W; do
        echo "CREATE TABLE rtn.$s$y (flds INTEGER, fldqsgr REAL);"
        echo "INSERT INTO rtn.$s$y SELECT flds, ${s,} FROM g2005 WHERE y = $y;"
      done
    fi
    for s in M W; do
      echo "CREATE TABLE rtn.[2018$s$y] (flds INTEGER, fldqsg REAL, fldqsr REAL);"
      echo "INSERT INTO rtn.[2018$s$y] SELECT flds, ${s,}g, ${s,}r FROM g2018 WHERE y = $y;"
    done
  done
  echo "COMMIT;"
} | sqlite3 "$mandant"
echo "$mandant"
