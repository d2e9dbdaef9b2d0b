#!/bin/bash
# Builds the example site and serves it on port 80, or on the port that PORT names: nginx in front
# of fastcgi-mono-server4. "./serve.sh stop" stops both.
set -e
cd "$(dirname "$0")"
nginx -s stop 2>/dev/null || true
pkill -f fastcgi-mono-server4 || true
[ "$1" = stop ] && exit 0
root=$PWD/001_TelerikSpellExamplesVB/src
port=${PORT:-80}
dotnet build -nologo -v q $root
MONO_IOMAP=all nohup fastcgi-mono-server4 /applications=/:$root /socket=tcp:127.0.0.1:9000 </dev/null >/tmp/fastcgi-mono.log 2>&1 &
sed "s|listen 80;|listen $port; root $root;|" nginx.conf >/tmp/spell-nginx.conf
nginx -c /tmp/spell-nginx.conf </dev/null >/dev/null 2>&1
for i in $(seq 60); do curl -sf -o /dev/null http://localhost:$port/ClientSideEvents/Default.aspx && exit 0; sleep 1; done
echo "The site did not start: see /tmp/fastcgi-mono.log" >&2; exit 1
