#!/usr/bin/env bash
# Builds BrisaLin, prepares its data folder and the synchronisation server replacement, and starts the
# program under Mono (on a virtual X display when there is none).
#   data folder (PROGRAMDATA):  ${BRISALIN_DATA:-$HOME/.brisalin}
#   server folder (FARMSYNC_DATA): $PROGRAMDATA/FarmSync
# Usage: scripts/start.sh [program arguments]
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build BrisaLin/src/BrisaLin.vbproj -nologo -v q -clp:ErrorsOnly
dotnet build ElvaNo/src/ElvaNo.vbproj -nologo -v q -clp:ErrorsOnly
export PROGRAMDATA="${BRISALIN_DATA:-$HOME/.brisalin}"
export FARMSYNC_DATA="$PROGRAMDATA/FarmSync"
export MONO_IOMAP=all
# cmd.exe and msiexec, started by the updater, are the stand-ins of stubs/HostPrograms.
export PATH="$PWD/stubs/HostPrograms:$PATH"
export TEMP="${TEMP:-/tmp}"
sh BrisaLin/Database/make-data.sh "$PROGRAMDATA"
sh stubs/FarmSync/make-server.sh "$FARMSYNC_DATA"
cd BrisaLin/src/bin/Debug/net48
if [ -n "${DISPLAY:-}" ]; then
  exec mono BrisaLin.exe "$@"
else
  exec xvfb-run -a -s "-screen 0 1280x1024x24" mono BrisaLin.exe "$@"
fi
