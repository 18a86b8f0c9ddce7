#!/usr/bin/env bash
# Builds the site and serves src/ under Mono's ASP.NET behind nginx on 127.0.0.1:$MADLIB_PORT.
# "./run.sh test" runs the tests against it and stops it; "./run.sh" keeps it up until Ctrl-C.
set -eu
cd "$(dirname "$0")"
export MADLIB_PORT=${MADLIB_PORT:-8080} LC_ALL=C  # one date format for the site and the tests
run=$(mktemp -d)
trap 'kill $(jobs -p) 2>/dev/null; wait; rm -rf "$run"' EXIT
dotnet build src -nologo -v q
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=unix:"$run/fcgi.sock" &
sed "s|@PORT@|$MADLIB_PORT|; s|@RUN@|$run|g; s|@SRC@|$PWD/src|" nginx.conf > "$run/nginx.conf"
nginx -p "$run" -c "$run/nginx.conf" &
url="http://127.0.0.1:$MADLIB_PORT/MadLib.aspx"
for i in $(seq 60); do curl -sf -o /dev/null "$url" && break; sleep 1; done
echo "Madlib is at $url"
if [ "${1:-}" = test ]; then dotnet test tests; else wait; fi
