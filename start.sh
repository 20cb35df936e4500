#!/usr/bin/env bash
# Builds the site, starts fastcgi-mono-server4 and nginx on 127.0.0.1 and prints the page's URL. ./stop.sh ends them.
set -e
cd "$(dirname "$0")"
./stop.sh
dotnet build src/App.vbproj -nologo -v q
mkdir -p run
PATH="$PWD/host:$PATH" fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9085 > run/mono.log 2>&1 &
echo $! > run/mono.pid
nginx -p "$PWD/" -c host/nginx.conf &
url=http://127.0.0.1:8085/StopPaymentRequest_IBL.aspx
for i in $(seq 180); do
  curl -sf -o /dev/null "$url" && { echo "$url"; exit 0; }
  sleep 1
done
echo "the site did not answer; see run/" >&2
exit 1
