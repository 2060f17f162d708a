#!/usr/bin/env bash
# Restores and builds everything in MideRo.sln, then runs every test project of the solution under Mono
# (inside xvfb-run when there is no display).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build MideRo.sln -nologo -v q -clp:ErrorsOnly
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
dlls=()
for p in $(dotnet sln MideRo.sln list | tr '\\' '/' | grep '^tests/'); do
  dlls+=("$PWD/$(dirname "$p")/bin/Debug/net48/$(basename "${p%.*}").dll")
done
[ ${#dlls[@]} -gt 0 ] || { echo "no test projects in the solution"; exit 0; }
if [ -n "${DISPLAY:-}" ]; then run=(); else run=(xvfb-run -a -s "-screen 0 1280x1024x24"); fi
# from a scratch folder, since the program writes some files relative to the working folder
cd "$(mktemp -d)"
"${run[@]}" mono "$runner" "${dlls[@]}" -parallel none -noshadow
