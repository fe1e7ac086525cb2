#!/usr/bin/env bash
# Builds the page into the web root and serves it on 127.0.0.1: nginx in front of fastcgi-mono-server4.
# Settings: PORT (default 8080), SITE (the web root, default site/), RUN (scratch folder, default /tmp/bloodbank-PORT).
set -euo pipefail
cd "$(dirname "$0")/.."
PORT=${PORT:-8080}
SITE=$(realpath "${SITE:-site}")
RUN=${RUN:-/tmp/bloodbank-$PORT}
mkdir -p "$RUN"
dotnet build src/App.vbproj -nologo -v:q -o "$SITE/bin" >"$RUN/build.log" || { cat "$RUN/build.log"; exit 1; }
setsid fastcgi-mono-server4 /applications=/:"$SITE" /socket=unix:"$RUN/fastcgi.sock" \
    /logfile="$RUN/fastcgi.log" >"$RUN/fastcgi.out" 2>&1 &
echo $! >"$RUN/fastcgi.pid"
sed -e "s|@PORT@|$PORT|g" -e "s|@SITE@|$SITE|g" -e "s|@RUN@|$RUN|g" host/nginx.conf >"$RUN/nginx.conf"
nginx -p "$RUN" -c "$RUN/nginx.conf" -e "$RUN/nginx-error.log"
URL=http://127.0.0.1:$PORT/BloodBank/SelectBagForDamageMarking.aspx
for _ in $(seq 60); do
    curl -sf -o /dev/null "$URL" && { echo "$URL"; exit 0; }
    sleep 1
done
echo "the page did not answer; see $RUN" >&2
exit 1
