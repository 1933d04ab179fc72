#!/bin/bash
# Builds every part, the stand-ins and the tests (All.slnx), then runs each test project under Mono
# with xunit's console runner and the fonts stand-in, each in its own Xvfb. Last line:
# "N passed, N failed".
cd "$(dirname "$0")" || exit 1
dotnet build All.slnx -nologo -v q -clp:ErrorsOnly || { echo "0 passed, 1 failed"; exit 1; }
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
export MONO_IOMAP=all FONTCONFIG_FILE=$PWD/stubs/fonts/fonts.conf
# Settings (Mono's registry), Application.UserAppDataPath and runs' files go to a fresh home.
export HOME=$(mktemp -d)
unset XDG_CONFIG_HOME
# Each test project gets its own Xvfb on a free display (-noreset: the server is not regenerated
# when the last window closes).
passed=0; failed=0
for dll in */tests/bin/Debug/*.Tests.dll; do
  display=$(mktemp)
  Xvfb -displayfd 3 -noreset -screen 0 1280x1024x24 3>"$display" >>"$HOME/xvfb.log" 2>&1 & XVFB=$!
  for i in $(seq 100); do [ -s "$display" ] && break; sleep 0.1; done
  export DISPLAY=:$(cat "$display")
  out=$(cd "$(dirname "$dll")" && timeout 300 mono "$runner" "$(basename "$dll")" -noshadow -noappdomain -parallel none 2>&1)
  kill $XVFB; wait $XVFB 2>/dev/null
  echo "$out" | grep -vE '^\s*$'
  echo "$out" | grep -q "Could not open display" && cat "$HOME/xvfb.log"
  total=$(echo "$out" | sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\).*/\1 \2 \3/p' | tail -1)
  if [ -z "$total" ]; then failed=$((failed+1)); continue; fi
  set -- $total
  passed=$((passed + $1 - $3)); failed=$((failed + $2 + $3))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
