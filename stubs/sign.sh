# Sourced (bash) by run-with-sign.sh and .ci/run: starts the sign controller's stand-in
# (stubs/SignController, built with `dotnet build stubs/SignController`) and prepares mono to
# open its pseudo-terminal without ever touching the machine's console on /dev/ttyS*.
#   sign_start [link]   start the stand-in in the background (SIGN_PID, log in SIGN_LOG),
#                       wait until it has linked its pty as link (default /dev/ttyUSB0)
#   sign_mono_env       export MONO_CONFIG (a copy of /etc/mono/config with the DTR
#                       workaround) and MONO_IOMAP=all
#   sign_shielded CMD.. run CMD in a private mount namespace with /dev/null over /dev/ttyS*
#   sign_stop           stop the stand-in, remove the MONO_CONFIG copy
SIGN_PROJ=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)/SignController
SIGN_DLL=$SIGN_PROJ/bin/Debug/net10.0/SignController.dll

sign_start() {
  local link=${1:-/dev/ttyUSB0} i
  if [ ! -f "$SIGN_DLL" ]; then
    echo "sign stand-in not built: run  dotnet build $SIGN_PROJ" >&2
    return 1
  fi
  SIGN_LOG=${SIGN_LOG:-$(mktemp -t signcontroller.XXXXXX)}
  : >"$SIGN_LOG"
  dotnet "$SIGN_DLL" "$link" >>"$SIGN_LOG" 2>&1 &
  SIGN_PID=$!
  for i in $(seq 150); do
    grep -q -- " -> " "$SIGN_LOG" && return 0      # printed once the link is made
    kill -0 "$SIGN_PID" 2>/dev/null || break
    sleep 0.1
  done
  echo "sign stand-in did not start:" >&2; cat "$SIGN_LOG" >&2
  return 1
}

sign_mono_env() {
  SIGN_TMP=$(mktemp -d -t monoconfig.XXXXXX)
  # The entry must come ABOVE the existing MonoPosixHelper dllmap (below it every serial call fails).
  awk '!done && /<dllmap dll="MonoPosixHelper"/ {
         print "\t<dllmap dll=\"MonoPosixHelper\"><dllentry dll=\"libc.so.6\" name=\"set_signal\" target=\"getpid\"/></dllmap>"; done = 1 }
       { print }' /etc/mono/config >"$SIGN_TMP/config"
  export MONO_CONFIG=$SIGN_TMP/config MONO_IOMAP=all
}

sign_shielded() {
  unshare -m sh -c 'for t in /dev/ttyS*; do [ -e "$t" ] || continue; mount --bind /dev/null "$t" || exit 1; done; exec "$@"' sh "$@"
}

sign_stop() {
  if [ -n "${SIGN_PID:-}" ]; then kill "$SIGN_PID" 2>/dev/null; wait "$SIGN_PID" 2>/dev/null; SIGN_PID=; fi
  if [ -n "${SIGN_TMP:-}" ]; then rm -rf "$SIGN_TMP"; SIGN_TMP=; fi
}
