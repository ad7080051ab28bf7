#!/usr/bin/env bash
# The test command: builds the solution, starts the servers the tests run against
# (tests/servicios.sh) and runs every test project under Xvfb, with the decimal comma (es_AR) and
# backslash paths (MONO_IOMAP) that the program runs with.
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all LANG=es_AR.UTF-8
dotnet build FacturaElectronica.sln
servicios=$(mktemp -d)
trap 'tests/servicios.sh stop "$servicios"' EXIT
tests/servicios.sh start "$servicios"
. "$servicios/env"
rm -rf TestResults
xvfb-run -a dotnet test FacturaElectronica.sln --no-build --results-directory TestResults --logger trx
