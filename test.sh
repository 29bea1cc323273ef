#!/bin/bash
# Builds every part, the stand-ins and the tests, then runs each test project from its own output
# folder under Mono and Xvfb; ends with "N passed, N failed" and exits non-zero when a test failed.
cd "$(dirname "$0")" || exit 1
dotnet build SmartRun2003.slnx -nologo -v q || exit 1
log=$(mktemp)
status=0
for exe in */tests/bin/*.Tests.exe; do
  (cd "$(dirname "$exe")" && MONO_IOMAP=all MONO_REGISTRY_PATH="$PWD/registry" timeout 900 xvfb-run -a mono --debug "$(basename "$exe")") 2>&1 | tee -a "$log"
  [ "${PIPESTATUS[0]}" = 0 ] || status=1
done
sed 's/\x1b\[[0-9;]*m//g' "$log" | grep -ao 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*, Not Run: [0-9]*' |
  awk -F'[^0-9]+' '{ t += $2; f += $3 + $4; s += $5 + $6 } END { print t - f - s " passed, " f " failed" }'
rm -f "$log"
exit $status
