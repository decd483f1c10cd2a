#!/usr/bin/env bash
# Builds every part and runs all tests: a fresh database from db/, an X display for the forms.
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
bash scripts/db.sh --reset
# the tests' NAS folders hold files named by the database's numbers (invoice numbers), so they start anew with it
rm -rf tests/*/bin/Debug/net48/nas
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  export DISPLAY=:99
  sleep 1
fi
dotnet build PaymentSuite.slnx -nologo -v q
status=0
dotnet test PaymentSuite.slnx --no-build -nologo -m:1 | tee /tmp/test-output.$$ || status=$?
# One closing line for all test assemblies.
grep -E '^(Passed|Failed)!' /tmp/test-output.$$ | sed -E 's/.*Failed: +([0-9]+), Passed: +([0-9]+).*/\2 \1/' |
  awk '{p+=$1; f+=$2} END {printf "tests: %d passed, %d failed\n", p, f}'
rm -f /tmp/test-output.$$
exit $status
