#!/usr/bin/env bash
# Builds App.dll and serves the site from src/ on 127.0.0.1: nginx on $PORT (default 8080) hands
# each request to fastcgi-mono-server4 on $FASTCGI_PORT (default 9000). Their process ids go to run/.
set -e
cd "$(dirname "$0")"
PORT=${PORT:-8080}
FASTCGI_PORT=${FASTCGI_PORT:-9000}
dotnet build src/App.vbproj -nologo -v q
mkdir -p run/tmp
sed -e "s/8080/$PORT/; s/9000/$FASTCGI_PORT/" nginx.conf > run/nginx.conf
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:$FASTCGI_PORT > run/mono.log 2>&1 &
echo $! > run/mono.pid
nginx -p "$PWD/run/" -c nginx.conf
for i in $(seq 60); do curl -sf -o /dev/null "http://127.0.0.1:$PORT/Carteo.aspx" && break; sleep 1; done
echo "http://127.0.0.1:$PORT/Carteo.aspx"
