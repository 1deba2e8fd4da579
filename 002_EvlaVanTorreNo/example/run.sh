#!/usr/bin/env bash
# Builds and starts the TorreNo example under Mono, with the stand-ins it installs onto set up first: IIS (stubs/IIS,
# site 1 "Default Web Site"), SQL Server through SMO (stubs/Smo), Windows services and the cmd that runs msiexec and SC
# (stubs/WindowsServices), Mono's event log as files. Their state is kept under MACHINE (default
# /tmp/torreno-example/machine). Arguments go to the example, e.g. a vars file and /silent; after a silent install it
# prints what the install left: files, web.config, dbConfig.xml, and what each stand-in recorded.
#   DISPLAY=:99 ./run.sh                                       (the wizard)
#   DISPLAY=:99 ./run.sh $PWD/silent/Example.install.vars /silent   (no window; exit code 0, or 99 when a task fails)
set -uo pipefail
HERE="$(cd "$(dirname "$0")" && pwd)"
ROOT="$HERE/../.."
MACHINE="${MACHINE:-/tmp/torreno-example/machine}"
export IIS_STANDIN_HOME="$MACHINE/iis" SQLSERVER_STANDIN_HOME="$MACHINE/sqlserver" WINSVC_STANDIN_HOME="$MACHINE/services"
export SystemRoot="$IIS_STANDIN_HOME/Windows" MONO_EVENTLOG_TYPE="local:$MACHINE/eventlog" MONO_IOMAP=all
mkdir -p "$MACHINE/eventlog"
OUT="$HERE/bin/Release/net48"
dotnet build "$HERE/TorreNoExample.vbproj" -c Release -nologo -v q >/dev/null || exit 1
IIS_EXE="$ROOT/stubs/IIS/Host/bin/Release/net48/aspnet_regiis.exe"
[ -f "$IIS_EXE" ] || dotnet build "$ROOT/stubs/IIS/Host/IISHost.vbproj" -c Release -nologo -v q
[ -f "$IIS_STANDIN_HOME/metabase.xml" ] || mono "$IIS_EXE" install "$IIS_STANDIN_HOME/wwwroot" >/dev/null
CMD_DIR="$ROOT/stubs/WindowsServices/Cmd/bin/Release/net48"
dotnet build "$ROOT/stubs/WindowsServices/Cmd/Cmd.vbproj" -c Release -nologo -v q >/dev/null || exit 1
export PATH="$CMD_DIR:$PATH"

(cd "$OUT" && mono TorreNoExample.exe "$@")
code=$?
echo "exit code: $code"
if [[ " $* " == *" /silent "* ]]; then
  show() { echo "== $1"; cat "$1" 2>/dev/null; echo; }
  APP=/tmp/torreno-example/App WEB=/tmp/torreno-example/Web
  echo "== files"; find "$APP" "$WEB" /tmp/torreno-example/*.bak -type f 2>/dev/null | sort
  show "$APP/Customer.txt"; show "$APP/Process.txt"; show "$WEB/web.config"; show "$WEB/dbConfig.xml"
  show "$IIS_STANDIN_HOME/calls.log"; show "$IIS_STANDIN_HOME/applicationHost.config"
  show "$SQLSERVER_STANDIN_HOME/calls.log"; show "$WINSVC_STANDIN_HOME/calls.log"; show "$WINSVC_STANDIN_HOME/services.xml"
  echo "== event log"; find "$MACHINE/eventlog" -name '*.log' | sort | tail -n 3 | xargs -r tail -n 5
fi
exit $code
