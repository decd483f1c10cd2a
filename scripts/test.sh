#!/usr/bin/env bash
# Builds every part and runs all tests: a fresh database from db/, an X display for the forms.
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
bash scripts/db.sh --reset
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  export DISPLAY=:99
  sleep 1
fi
dotnet build PaymentSuite.slnx -nologo -v q
dotnet test PaymentSuite.slnx --no-build -nologo -m:1
