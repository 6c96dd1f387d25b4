#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono and Xvfb with a scratch
# registry (MONO_REGISTRY_PATH) and a scratch settings folder (XDG_CONFIG_HOME). The runner is
# copied beside the program so that the program's startup folder holds its help files.
set -eu
cd "$(dirname "$0")/.."
dotnet build tests/MelsaTro.Tests.vbproj -nologo -v q -clp:ErrorsOnly
scratch=$(mktemp -d)
trap 'rm -rf "$scratch"' EXIT
export FONTCONFIG_FILE="$PWD/fonts.conf" MONO_REGISTRY_PATH="$scratch/registry" XDG_CONFIG_HOME="$scratch/config" MONO_IOMAP=all
mkdir -p "$MONO_REGISTRY_PATH" "$XDG_CONFIG_HOME"
out=tests/bin/Debug/net48
cp "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/* "$out/"
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$out/xunit.console.exe" "$out/MelsaTro.Tests.dll" -parallel none -noappdomain "$@"
