#!/usr/bin/env bash
# Starts the ProAPI installer from DIST (default 004_ProAPIInstaller/src/bin/dist, made by package.sh) under Mono, with the
# IIS stand-in (stubs/IIS) set up first: IIS registry keys, its metabase with site 1 "Default Web Site", and
# aspnet_regiis under SystemRoot, and the cmd stand-in (stubs/WindowsServices) on PATH. Extra arguments go to the installer, e.g. a vars file and /silent:
#   DISPLAY=:99 ./run.sh                                 (the wizard)
#   ./run.sh /path/to/ProAPI.install.vars /silent        (no window; exit code 0 on success, 99 on failure)
set -euo pipefail
HERE="$(cd "$(dirname "$0")" && pwd)"
ROOT="$HERE/.."
DIST="${DIST:-$HERE/src/bin/dist}"
export IIS_STANDIN_HOME="${IIS_STANDIN_HOME:-/usr/share/iis-standin}"
export SystemRoot="$IIS_STANDIN_HOME/Windows"
# Mono's own event log (files), so what the installer writes there is kept.
export MONO_EVENTLOG_TYPE="${MONO_EVENTLOG_TYPE:-local:/var/lib/mono/eventlog}"
mkdir -p "${MONO_EVENTLOG_TYPE#local:}"

IIS_EXE="$ROOT/stubs/IIS/Host/bin/Release/net48/aspnet_regiis.exe"
[ -f "$IIS_EXE" ] || dotnet build "$ROOT/stubs/IIS/Host/IISHost.vbproj" -c Release -nologo -v q
[ -f "$IIS_STANDIN_HOME/metabase.xml" ] || mono "$IIS_EXE" install "$IIS_STANDIN_HOME/wwwroot" >/dev/null
# cmd (msiexec, SC) stand-in first on PATH, for tasks that install MSIs or services.
CMD_DIR="$ROOT/stubs/WindowsServices/Cmd/bin/Release/net48"
[ -f "$CMD_DIR/cmd.exe" ] || dotnet build "$ROOT/stubs/WindowsServices/Cmd/Cmd.vbproj" -c Release -nologo -v q
export PATH="$CMD_DIR:$PATH"

cd "$DIST"
exec mono ProAPIInstaller.exe "$@"
