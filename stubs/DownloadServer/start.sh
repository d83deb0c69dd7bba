#!/usr/bin/env bash
# Starts the download server replacement (server.py: stands in for the vendor's update and DOT-report servers).
# The text files come from files/. The archives hold built binaries, so they are made here from the build output
# (built first when missing) into built/, which is not committed: ElvaNor.zip, the updater's self-update
# (ElvaNo.exe.UPDATE, C1.C1Zip.2.dll.UPDATE), and BrisaLinSetup.msi, the setup the updater downloads (here a zip
# of BrisaLin's output folder).
#   bash stubs/DownloadServer/start.sh [PORT]      (default 8431; then run the program with http_proxy=http://localhost:PORT)
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
repo="$(cd "$here/../.." && pwd)"
port="${1:-8431}"
elvano="$repo/ElvaNo/src/bin/Debug/net48"
brisalin="$repo/BrisaLin/src/bin/Debug/net48"
update="$here/built/www.vendor.example/file/application/update"
[ -f "$brisalin/BrisaLin.exe" ] || dotnet build "$repo/BrisaLin/src/BrisaLin.vbproj" -nologo -v q -clp:ErrorsOnly
[ -f "$elvano/ElvaNo.exe" ] || dotnet build "$repo/ElvaNo/src/ElvaNo.vbproj" -nologo -v q -clp:ErrorsOnly
mkdir -p "$update"
python3 - "$elvano" "$brisalin" "$update" <<'PY'
import os, sys, zipfile
elvano, brisalin, update = sys.argv[1:4]
with zipfile.ZipFile(os.path.join(update, "ElvaNor.zip"), "w", zipfile.ZIP_DEFLATED) as z:
    for name in ("ElvaNo.exe", "C1.C1Zip.2.dll"):
        z.write(os.path.join(elvano, name), name + ".UPDATE")
with zipfile.ZipFile(os.path.join(update, "BrisaLinSetup.msi"), "w", zipfile.ZIP_DEFLATED) as z:
    for name in sorted(os.listdir(brisalin)):
        if os.path.isfile(os.path.join(brisalin, name)):
            z.write(os.path.join(brisalin, name), name)
PY
exec python3 "$here/server.py" "$port" "$here/files" "$here/built"
