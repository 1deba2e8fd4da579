#!/usr/bin/env bash
# Puts the ProAPI installer together in DEST (default 004_ProAPIInstaller/src/bin/dist): the installer (004's build, with
# ProAPI.install beside ProAPIInstaller.exe) and ProAPI's published files from 006_ProAPI/src (bin/, Web.config,
# Global.asax, Views/, ...) in DEST/ProAPI/, the folder ProAPI.install copies from.
#   ./package.sh [DEST]
set -euo pipefail
HERE="$(cd "$(dirname "$0")" && pwd)"
ROOT="$HERE/.."
DEST="${1:-$HERE/src/bin/dist}"
WEB="$ROOT/006_ProAPI/src"

dotnet build "$HERE/src/ProAPIInstaller.vbproj" -c Release -nologo -v q
[ -f "$WEB/bin/ProAPI.dll" ] || dotnet build "$WEB/ProAPI.vbproj" -c Release -nologo -v q

rm -rf "$DEST"
mkdir -p "$DEST/ProAPI"
cp -r "$HERE/src/bin/Release/net48/." "$DEST/"
for item in bin Web.config Global.asax Views Areas Content Scripts fonts Templates SwaggerDefinitions favicon.ico; do
  if [ -e "$WEB/$item" ]; then cp -r "$WEB/$item" "$DEST/ProAPI/"; fi
done
echo "Installer ready in $DEST"
