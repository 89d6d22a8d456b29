#!/bin/bash
# Starts PrineVik against the stand-ins: the PBX stand-in on 127.0.0.1:2323 replaying
# examples/sample.trace, a phone book made from 002_PrineVik/sql beside the exe, and
# stubs/SELRODEX_Config.xml put beside the exe unless one is there already.
set -e
cd "$(dirname "$0")/.."
dotnet build SELRODEX.slnx -nologo -v q
root=$PWD
bin=002_PrineVik/src/bin/Debug/net48
if [ ! -f "$bin/PbIniSrv.mdb" ]; then
  sqlite3 "$bin/Kunden.mdb" < 002_PrineVik/sql/RefBook.sql
  sqlite3 "$bin/Kunden.mdb" "INSERT INTO RefContacts VALUES ('123', '123', 'Anna', 'Berg', 'Berg GmbH');"
  sqlite3 "$bin/PbIniSrv.mdb" < 002_PrineVik/sql/PbIniSrv.sql
  sqlite3 "$bin/PbIniSrv.mdb" "INSERT INTO DataBases (id, Name, Enabled, SearchIn, RefConnStr, RefTable)
    VALUES (1, 'Kunden', 1, 1, 'Provider=Microsoft.Jet.OLEDB.4.0;Data Source=Kunden.mdb', 'RefContacts');"
fi
[ -f "$bin/SELRODEX_Config.xml" ] || cp stubs/SELRODEX_Config.xml "$bin/"
mono stubs/PbxStandIn/bin/Debug/net48/PbxStandIn.exe 2323 mtcl geheim "Romprise> " examples/sample.trace &
pbx=$!
trap 'kill $pbx' EXIT
cd "$bin"
MONO_IOMAP=all mono PrineVik.exe "$@"
