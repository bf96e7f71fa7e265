#!/usr/bin/env bash
# Builds the program, the stand-ins and the tests, then runs the tests under Mono and Xvfb.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
dotnet build "$here/tests/Tests.vbproj" -nologo -v quiet

export MONO_IOMAP=all LANG=de_DE.UTF-8
unset LC_ALL WCS_CAMERA
MONO_REGISTRY_PATH=$(mktemp -d)
export MONO_REGISTRY_PATH
trap 'rm -rf "$MONO_REGISTRY_PATH"' EXIT
"$here/stubs/hardware-keys.sh"

cd "$here/tests/bin/Debug/net48"
timeout 900 xvfb-run -a -s "-screen 0 1280x1024x24" mono xunit.console.exe Tests.dll -noshadow -parallel none
