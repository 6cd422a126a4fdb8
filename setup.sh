#!/bin/sh
# Sets up, as the installer would, what a fresh machine lacks: the folders, the settings files,
# the database (from the schema), the client's prmClientInit.ini and the console's help page.
# Nothing that exists is overwritten. Mono's common application data folder is /usr/share.
set -e
cd "$(dirname "$0")"
DATA=/usr/share/ProcessRunningMonitor
mkdir -p "$DATA/Client" "$DATA/Help" /usr/share/Software/ProcessRunningMonitor
for KEY in Server Client Console; do touch "/usr/share/Software/ProcessRunningMonitor/$KEY.sreg"; done
[ -f "$DATA/prmDatabase.prm" ] || sqlite3 "$DATA/prmDatabase.prm" < 001_prmRetriever/src/prmDatabase.sql
[ -f "$DATA/Client/prmClientInit.ini" ] || cp 005_prmClientInit/src/prmClientInit.ini "$DATA/Client/"
[ -f "$DATA/Help/prmHelp.html" ] || cp 007_prmConsole/src/Help/prmHelp.html "$DATA/Help/"
