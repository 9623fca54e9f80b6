#!/bin/bash
# Runs SmartSign2 against the stand-in for the sign's controller (stubs/SignController) on
# /dev/ttyUSB0, as root (private mount namespace, /dev/null over /dev/ttyS*).
#   ./run-with-sign.sh [file.ssN]        the program (build first: dotnet build src)
#   ./run-with-sign.sh COMMAND ARGS...   any command in the same setting, e.g. dotnet test tests
# Build the stand-in first: dotnet build stubs/SignController
here=$(cd "$(dirname "$0")" && pwd)
exe=$here/src/bin/Debug/net48/SmartSign2.exe
if [ $# -gt 0 ] && [ ! -e "$1" ] && command -v "$1" >/dev/null; then
  cmd=("$@")
else
  if [ ! -f "$exe" ]; then echo "$exe missing: run  dotnet build $here/src" >&2; exit 1; fi
  cmd=(mono "$exe" "$@")
fi
export PATH="$here/stubs:$PATH"   # hh.exe, the help viewer's stand-in
. "$here/stubs/sign.sh"
sign_start || exit 1
trap sign_stop EXIT
sign_mono_env
sign_shielded "${cmd[@]}"
