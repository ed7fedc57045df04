#!/bin/bash
# Makes the folders and the e-mail database that the sample configuration names, under
# /tmp/ralvoria, with a copy of this configuration in /tmp/ralvoria/config.
set -e
here=$(cd "$(dirname "$0")" && pwd)
root=/tmp/ralvoria
mkdir -p $root/config $root/db $root/Tussen/{Voortgang,Status,Wijzigingen,Opdrachtbonnen} $root/Syrilin/{Import,Export,Backup} $root/Credo
for d in Versturen Ontvangen Log Wijzig ResultatenPocketLRS DataPocketLRS ResultatenBST DataBST \
         ResultatenAsbest ResultatenEindcontrole DataAsbest APEXResults; do mkdir -p $root/$d; done
cp -n "$here"/*.ini "$here"/*.xsd $root/config/ 2>/dev/null || true
[ -f $root/db/email.mdb ] || sqlite3 $root/db/email.mdb < "$here/email.sql"
# Database mode (licensed): the object, machine and LRS Manager export databases, empty.
[ -f $root/db/Liften.mdb ] || sqlite3 $root/db/Liften.mdb < "$here/database.sql"
[ -f $root/db/Machines.mdb ] || sqlite3 $root/db/Machines.mdb < "$here/machine.sql"
[ -f $root/db/ExportLRS.mdb ] || sqlite3 $root/db/ExportLRS.mdb < "$here/lrsexport.sql"
cp -n "$here/RALVORIAService.ini" "$here/../src/bin/Debug/net48/" 2>/dev/null || true
cp "$here/../src/bin/Debug/net48/HotspotEditor.exe" $root/ 2>/dev/null || true
# The central log: MariaDB on this machine, under the server name the program connects to.
grep -q " logserver.example" /etc/hosts || echo "127.0.0.1 logserver.example" >> /etc/hosts
mysqladmin ping >/dev/null 2>&1 || service mariadb start >/dev/null
mysql < "$here/log_db.sql"
