#!/bin/bash
# The test command: installs what is missing, builds, starts the server stand-in on 127.0.0.1 and
# runs the xunit tests under Mono in Xvfb, with a fresh home (config, Mono registry) of their own.
set -e
cd "$(dirname "$0")/.."
need=""
command -v mono >/dev/null || need="$need mono-complete"
command -v Xvfb >/dev/null || need="$need xvfb"
if [ -n "$need" ]; then apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y $need; fi
dotnet build stubs/W2BServer -c Release
dotnet build tests/W2BRecoded.Tests -c Release
runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
work=$(mktemp -d)
mkdir -p "$work/home/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/run" "$work/home/Desktop" "$work/home/Pictures" "$work/server"
port=${W2B_TEST_PORT:-8091}
(cd "$work/server" && exec mono "$OLDPWD/stubs/W2BServer/bin/Release/net48/W2BServer.exe" $port "$work/server" > "$work/server.log" 2>&1) &
server=$!
Xvfb -displayfd 3 -screen 0 1280x800x24 -nolisten tcp 3>"$work/display" 2>/dev/null &
xvfb=$!
trap 'kill $server $xvfb 2>/dev/null; rm -rf "$work"' EXIT
for i in $(seq 100); do [ -s "$work/display" ] && break; sleep 0.1; done
sleep 2
set +e
# Now and then Mono's first connection to the new X server fails; the run is then made again.
for try in 1 2; do
  DISPLAY=:$(cat "$work/display") HOME="$work/home" MONO_IOMAP=all W2B_SERVER=http://127.0.0.1:$port/ W2B_SERVER_DATA="$work/server" \
    mono "$runner" tests/W2BRecoded.Tests/bin/Release/net48/W2BRecoded.Tests.dll -parallel none -noappdomain 2>&1 | tee "$work/result.txt" | grep -v "^  at \|ThreadAbortException"
  rc=${PIPESTATUS[0]}
  grep -q "Total: [0-9]" "$work/result.txt" || ! grep -q "Could not open display" "$work/result.txt" || continue
  break
done
line=$(grep -E "Total: [0-9]+" "$work/result.txt" | tail -1)
count() { echo "$line" | sed -nE "s/.*$1: ([0-9]+).*/\1/p"; }
total=$(count Total); errors=$(count Errors); failed=$(count Failed); skipped=$(count Skipped)
failed=$(( ${errors:-0} + ${failed:-0} ))
[ -n "$line" ] || { total=1; failed=1; }
echo "$(( total - failed - ${skipped:-0} )) passed, $failed failed"
exit $rc
