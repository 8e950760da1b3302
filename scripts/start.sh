#!/bin/bash
# Starts the program as users start it: builds it when it is not built, starts MariaDB (scripts/mariadb.sh),
# creates the catalogue of the settings (DBName in DBAdmin.settings) from catalogue.sql when it is missing,
# then runs DBAdmin.exe under mono, under xvfb-run where there is no display. Arguments go to the program.
set -e
cd "$(dirname "$0")/.."
BIN=src/AlleVia/SMAP/DBAdmin/bin/Release/net48
[ -f "$BIN/DBAdmin.exe" ] || dotnet build src/AlleVia/SMAP/DBAdmin/DBAdmin.csproj -c Release -nologo -v q
bash scripts/mariadb.sh
DB=$(sed -n 's/^DBName=//p' "$BIN/DBAdmin.settings" | tr -d '\r')
SQL="mariadb --protocol=tcp -h127.0.0.1 -P3306 -udbadmin -pdbadmin"
if ! $SQL -e "USE \`$DB\`" 2>/dev/null; then
  $SQL -e "CREATE DATABASE \`$DB\` CHARACTER SET utf8mb4"
  $SQL "$DB" < "$BIN/catalogue.sql"
fi
if [ -n "$DISPLAY" ]; then exec mono "$BIN/DBAdmin.exe" "$@"; fi
exec xvfb-run -a mono "$BIN/DBAdmin.exe" "$@"
