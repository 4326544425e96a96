#!/usr/bin/env bash
# Starts the program as the shop floor runs it, with what it needs from stubs/: the SQL Server
# stand-in serving the database of db/schema.sql, the user32 stand-in that the build puts beside
# App.exe, and Tahoma, the font of the screens, from Debian's fonts-wine.
set -e
cd "$(dirname "$0")"
bash stubs/start-sqlserver.sh
dotnet build -nologo -v q src/App.vbproj
fonts=${XDG_DATA_HOME:-$HOME/.local/share}/fonts
mkdir -p "$fonts"
ln -sf /usr/share/wine/fonts/tahoma.ttf /usr/share/wine/fonts/tahomabd.ttf "$fonts/"
exec mono src/bin/Debug/net48/App.exe
