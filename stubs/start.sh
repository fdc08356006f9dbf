#!/bin/bash
# Starts BriteVan against the stand-ins: builds src and stubs/, lays out the install folder in
# ${BRITEVAN_ROOT:-/tmp/britevan} with its settings pointed at the API stand-in on
# 127.0.0.1:${BRITEVAN_PORT:-18086}, starts the stand-in, puts stubs/bin on PATH and runs the
# program (arguments such as /boot pass through), on Xvfb when DISPLAY is unset.
# "--prepare" only builds and lays out; the caller then starts: mono <root>/api/ApiServer.exe <port>
set -e
S=$(cd "$(dirname "$0")" && pwd)
ROOT=${BRITEVAN_ROOT:-/tmp/britevan}
PORT=${BRITEVAN_PORT:-18086}
dotnet build "$S/../src/BriteVan.vbproj" -o "$ROOT/bin" -nologo -v q
dotnet build "$S/ApiServer/ApiServer.vbproj" -o "$ROOT/api" -nologo -v q
cp -r "$S/install/." "$ROOT/"
sed -i "s#<value>[^<]*</value>#<value>http://127.0.0.1:$PORT/</value>#" "$ROOT/bin/BriteVan.exe.config"
ln -sfn schtasks.exe "$S/bin/\\schtasks.exe"
[ "$1" = --prepare ] && exit
export PATH="$S/bin:$PATH" MONO_IOMAP=all MONO_REGISTRY_PATH=${MONO_REGISTRY_PATH:-$ROOT/registry}
mono "$ROOT/api/ApiServer.exe" "$PORT" > "$ROOT/api.log" 2>&1 &
P=$!
trap 'kill $P $X 2>/dev/null' EXIT
if [ -z "$DISPLAY" ]; then
  Xvfb -displayfd 3 -screen 0 1280x1024x24 3> "$ROOT/display" 2>/dev/null &
  X=$!
  until [ -s "$ROOT/display" ]; do sleep 0.2; done
  export DISPLAY=:$(cat "$ROOT/display")
fi
until (: < "/dev/tcp/127.0.0.1/$PORT") 2>/dev/null; do sleep 0.2; done
mono "$ROOT/bin/BriteVan.exe" "$@"
