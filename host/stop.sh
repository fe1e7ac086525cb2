#!/usr/bin/env bash
# Stops what host/start.sh started, with the same PORT and RUN.
PORT=${PORT:-8080}
RUN=${RUN:-/tmp/bloodbank-$PORT}
[ -f "$RUN/nginx.pid" ] && kill "$(cat "$RUN/nginx.pid")"
[ -f "$RUN/fastcgi.pid" ] && kill -- -"$(cat "$RUN/fastcgi.pid")"
rm -f "$RUN/nginx.pid" "$RUN/fastcgi.pid" "$RUN/fastcgi.sock"
