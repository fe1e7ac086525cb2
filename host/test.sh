#!/usr/bin/env bash
# Builds the page, starts a copy of the site on its own port with a fresh database, runs the tests against it,
# and stops the site whatever the outcome. Settings: TEST_PORT (default 8181).
set -euo pipefail
cd "$(dirname "$0")/.."
export PORT=${TEST_PORT:-8181}
export RUN
RUN=$(mktemp -d /tmp/bloodbank-test.XXXXXX)
export SITE=$RUN/site
cp -r site "$SITE"
rm -rf "$SITE/bin" "$SITE"/App_Data/*.db "$SITE"/App_Data/*.log
trap 'host/stop.sh' EXIT
host/start.sh
BLOODBANK_URL=http://127.0.0.1:$PORT/BloodBank/SelectBagForDamageMarking.aspx BLOODBANK_DATA=$SITE/App_Data \
    dotnet test tests -nologo
