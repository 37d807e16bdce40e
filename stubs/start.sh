#!/bin/bash
# Start command: runs Verifica Patch XP under Mono from a fresh scratch folder, with the stand-ins
# of stubs/ in place of the Windows XP machine: a copy of the registry stand-in, a Patch folder of
# stand-in installers, stubs/bin first on PATH (shutdown) and the update-server stand-in on
# 127.0.0.1:${PATCHSERVER_PORT:-8765}. Under xvfb-run when there is no DISPLAY.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
exe="$root/src/bin/Debug/net48/PatchXP.exe"
server="$root/stubs/PatchServer/bin/Debug/net48/PatchServer.exe"
[ -f "$exe" ] || dotnet build "$root/src/PatchXP.vbproj" -v q
[ -f "$server" ] || dotnet build "$root/stubs/PatchServer/PatchServer.vbproj" -v q
scratch=$(mktemp -d /tmp/patchxp.XXXXXX)
cp -r "$root/stubs/registry" "$scratch/registry"
sh "$root/stubs/make-patches.sh" "$scratch/Patch"
export MONO_REGISTRY_PATH="$scratch/registry" MONO_IOMAP=all PATCHXP_LOG="$scratch/stubs.log"
export PATH="$root/stubs/bin:$PATH"
cd "$scratch"
echo "Cartella di lavoro: $scratch"
mono "$server" "${PATCHSERVER_PORT:-8765}" > "$scratch/server.log" 2>&1 &
trap 'kill $! 2>/dev/null' EXIT
if [ -n "$DISPLAY" ]; then mono "$exe"; else xvfb-run -a mono "$exe"; fi
