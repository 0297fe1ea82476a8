#!/bin/bash
# Starts the web host: MariaDB (scripts/setup.sh), Mono's FastCGI server with src/ as the ASP.NET site
# root on 127.0.0.1:9080, and nginx (web/nginx.conf) in front of it on http://127.0.0.1:8080/.
# Their process ids and logs go to run/; scripts/web-stop.sh stops them.
set -e
cd "$(dirname "$0")/.."
root=$(pwd)
bash scripts/setup.sh
dotnet build src/CalneVex.vbproj -nologo -v q
mkdir -p run

setsid fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:9080 \
  /loglevels=Standard /printlog=true >run/fastcgi.log 2>&1 </dev/null &
echo $! >run/fastcgi.pid

nginx -p "$root/run/" -c "$root/web/nginx.conf" -e "$root/run/nginx-error.log"

# Wait until the FastCGI server listens (the first request then runs Application_Start).
for i in $(seq 1 60); do
  (exec 3<>/dev/tcp/127.0.0.1/9080) 2>/dev/null && break
  sleep 1
done
echo "web host on http://127.0.0.1:8080/api/ (fastcgi pid $(cat run/fastcgi.pid), nginx pid $(cat run/nginx.pid))"
