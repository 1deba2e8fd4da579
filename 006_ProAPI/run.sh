#!/usr/bin/env bash
# Starts ProAPI: builds what is missing, starts the ProSolution API stand-in on 127.0.0.1:$PROSOLUTION_PORT, points
# Web.config's ProSolution APIAddress at it, and hosts src/ on 127.0.0.1:$PORT with xsp4 where xsp4 starts, else
# with the AspNetHost stand-in (Debian's xsp4 stops at start under Mono 6.8). Ctrl+C (or the end of the script)
# stops both servers.
#   PORT=8080 PROSOLUTION_PORT=5081 ./run.sh        (./run.sh --build forces a build)
set -euo pipefail
HERE="$(cd "$(dirname "$0")" && pwd)"
STUBS="$HERE/../stubs"
PORT="${PORT:-8080}"
PROSOLUTION_PORT="${PROSOLUTION_PORT:-5081}"
export MONO_IOMAP=all

PRO_EXE="$STUBS/ProSolutionAPI/bin/Release/net48/ProSolutionAPI.exe"
HOST_EXE="$STUBS/AspNetHost/bin/Release/net48/AspNetHost.exe"
if [ "${1:-}" = "--build" ] || [ ! -f "$HERE/src/bin/ProAPI.dll" ] || [ ! -f "$PRO_EXE" ] || [ ! -f "$HOST_EXE" ]; then
  dotnet build "$HERE/src/ProAPI.vbproj" -c Release -nologo -v q
  dotnet build "$STUBS/ProSolutionAPI/ProSolutionAPI.vbproj" -c Release -nologo -v q
  dotnet build "$STUBS/AspNetHost/AspNetHost.vbproj" -c Release -nologo -v q
fi

sed -i -E "s#(<ProSolution APIAddress=\")[^\"]*#\1http://127.0.0.1:${PROSOLUTION_PORT}/#" "$HERE/src/Web.config"

PIDS=()
cleanup() { for p in "${PIDS[@]}"; do kill "$p" 2>/dev/null || true; done; }
trap cleanup EXIT INT TERM

mono "$PRO_EXE" "$PROSOLUTION_PORT" &
PIDS+=($!)
if xsp4 --version >/dev/null 2>&1; then
  (cd "$HERE/src" && exec xsp4 --address 127.0.0.1 --port "$PORT" --nonstop) &
else
  mono "$HOST_EXE" --root "$HERE/src" --address 127.0.0.1 --port "$PORT" &
fi
PIDS+=($!)
wait -n
