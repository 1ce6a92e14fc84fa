#!/bin/bash
# Builds the site and serves it on 127.0.0.1: fastcgi-mono-server4 runs src/, nginx passes requests
# to it. The ports come from SITE_PORT and FASTCGI_PORT. Ctrl-C or a TERM stops both.
set -e
cd "$(dirname "$0")"
SITE_PORT=${SITE_PORT:-8080}
FASTCGI_PORT=${FASTCGI_PORT:-9000}
SITE_FOLDER=$PWD/src
RUN_FOLDER=$(mktemp -d)
dotnet build src/WebApplication5.vbproj -nologo -v quiet
sed -e "s|@SITE_PORT@|$SITE_PORT|; s|@FASTCGI_PORT@|$FASTCGI_PORT|; s|@SITE_FOLDER@|$SITE_FOLDER|; s|@RUN_FOLDER@|$RUN_FOLDER|" \
    nginx.conf > "$RUN_FOLDER/nginx.conf"
fastcgi-mono-server4 /applications=/:"$SITE_FOLDER" /socket=tcp:127.0.0.1:"$FASTCGI_PORT" &
fastcgi=$!
nginx -c "$RUN_FOLDER/nginx.conf" &
nginx=$!
trap 'kill $fastcgi $nginx 2>/dev/null; wait; rm -rf "$RUN_FOLDER"' EXIT
trap 'exit 0' INT TERM
echo "The site: http://127.0.0.1:$SITE_PORT/WebForm1.aspx"
wait
