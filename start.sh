#!/usr/bin/env bash
# Starts GUIInfo under Mono (arguments are passed on: -r is the repair mode), with the Windows shell
# stand-ins on PATH and Windows' registry content in Mono's registry. G7PATH names the installation.
set -e
here=$(cd "$(dirname "$0")" && pwd)
exe="$here/src/bin/Release/net48/GUIInfo.exe"
[ -f "$exe" ] || dotnet build "$here/src/GUIInfo.vbproj" -c Release
"$here/stubs/windows-registry.sh"
export PATH="$here/stubs/shell:$PATH" MONO_IOMAP=all
exec mono "$exe" "$@"
