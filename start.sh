#!/usr/bin/env bash
# Starts WCS under Mono, building it first where a source is newer than WCS.exe.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
exe="$here/src/bin/Debug/net48/WCS.exe"
if [ ! -f "$exe" ] || [ -n "$(find "$here/src" "$here/stubs" -type f -newer "$exe" -not -path '*/bin/*' -not -path '*/obj/*' | head -n 1)" ]; then
    dotnet build "$here/src/WCS.vbproj" -nologo -v quiet
fi

# Backslashed paths, Mono's registry folder (kept for the user) and the decimal comma the
# program's numbers are written with.
export MONO_IOMAP=all LANG=de_DE.UTF-8
unset LC_ALL
export MONO_REGISTRY_PATH="${MONO_REGISTRY_PATH:-$HOME/.local/share/wcs/registry}"
mkdir -p "$MONO_REGISTRY_PATH"
"$here/stubs/hardware-keys.sh"
exec mono "$exe" "$@"
