#!/bin/bash
# Builds the program, its stand-ins and the tests, starts Xvfb and the API stand-in, runs the xunit
# tests under Mono with a temporary HOME (the user's own registry is left alone) and prints
# "N passed, N failed" as the last line. Exits non-zero when a test failed.
set -e
T=$(cd "$(dirname "$0")" && pwd)
W=$(mktemp -d)
export BRITEVAN_ROOT=$W/root BRITEVAN_PORT=${BRITEVAN_PORT:-18087}
P= X=
trap 'kill $P $X 2>/dev/null; rm -rf "$W"' EXIT
bash "$T/../stubs/start.sh" --prepare > "$W/build.log" 2>&1 || { cat "$W/build.log"; exit 1; }
dotnet build "$T/BriteVan.Tests.vbproj" -o "$W/tests" -nologo -v q > "$W/build.log" 2>&1 || { cat "$W/build.log"; exit 1; }
sed -i "s#<value>[^<]*</value>#<value>http://127.0.0.1:$BRITEVAN_PORT/</value>#" "$W/tests/BriteVan.Tests.dll.config"
Xvfb -displayfd 3 -screen 0 1280x1024x24 3> "$W/display" 2>/dev/null &
X=$!
until [ -s "$W/display" ]; do sleep 0.2; done
mono "$BRITEVAN_ROOT/api/ApiServer.exe" "$BRITEVAN_PORT" > "$W/api.log" 2>&1 &
P=$!
until (: < "/dev/tcp/127.0.0.1/$BRITEVAN_PORT") 2>/dev/null; do sleep 0.2; done
NUGET=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
mkdir -p "$W/home"
export DISPLAY=:$(cat "$W/display") HOME=$W/home BRITEVAN_STUB_STATE=$W/state MONO_REGISTRY_PATH=$W/registry \
  MONO_IOMAP=all PATH="$T/../stubs/bin:$PATH"
set +e
mono "$NUGET/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" "$W/tests/BriteVan.Tests.dll" \
  -noshadow -appdomains denied -xml "$W/results.xml" "$@"
passed=$(grep -o '<test [^>]*result="Pass"' "$W/results.xml" 2>/dev/null | wc -l)
total=$(grep -o '<test ' "$W/results.xml" 2>/dev/null | wc -l)
failed=$((total - passed))
[ -s "$W/results.xml" ] || failed=1
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
