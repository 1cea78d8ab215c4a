#!/bin/bash
# Installs what the site needs, builds it, and starts it on http://localhost:8080: PostgreSQL with the schema
# and the sample rows, the page and the sign-in stand-in under fastcgi-mono-server4, and nginx in front.
# "bash start.sh stop" stops the site.
set -e
cd "$(dirname "$0")"
mkdir -p .run src/App_Data
[ -f .run/fastcgi.pid ] && kill "$(cat .run/fastcgi.pid)" 2>/dev/null || true
[ -f .run/nginx.pid ] && nginx -p "$PWD/" -c deploy/nginx.conf -e .run/nginx.error.log -s stop 2>/dev/null || true
rm -f .run/*.pid
if [ "$1" = stop ]; then
    [ -f .run/postgres ] && pg_ctlcluster $(cat .run/postgres) main stop && rm .run/postgres
    exit 0
fi

missing=""
for pkg in mono-runtime mono-fastcgi-server4 libmono-system-web-extensions4.0-cil nginx postgresql; do
    dpkg -s $pkg >/dev/null 2>&1 || missing="$missing $pkg"
done
if [ -n "$missing" ]; then
    apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q --no-install-recommends $missing
fi
if [ ! -f src/Scripts/jquery.min.js ]; then
    npm install --no-save --silent --prefix .run/npm jquery@3.7.1
    mkdir -p src/Scripts && cp .run/npm/node_modules/jquery/dist/jquery.min.js src/Scripts/
fi
dotnet build src/App.vbproj -nologo -v:q
dotnet build stubs/Login.vbproj -nologo -v:q

pgversion=$(ls /usr/lib/postgresql | sort -n | tail -1)
pg_lsclusters -h | grep -q "^$pgversion main" || pg_createcluster "$pgversion" main
pg_ctlcluster "$pgversion" main start 2>/dev/null && echo "$pgversion" >.run/postgres || true
asadmin() { runuser -u postgres -- psql -qtAc "$1"; }
[ "$(asadmin "SELECT 1 FROM pg_roles WHERE rolname = 'emr'")" = 1 ] || asadmin "CREATE ROLE emr LOGIN PASSWORD 'emr'"
[ "$(asadmin "SELECT 1 FROM pg_database WHERE datname = 'emr'")" = 1 ] || asadmin "CREATE DATABASE emr OWNER emr"
export PGPASSWORD=emr PGOPTIONS="-c client_min_messages=warning"
psql -h localhost -U emr -d emr -q -v ON_ERROR_STOP=1 -f db/schema.sql -f db/sample.sql

setsid nohup fastcgi-mono-server4 /applications=/:"$PWD/src/" /socket=tcp:127.0.0.1:9000 >.run/fastcgi.log 2>&1 &
echo $! >.run/fastcgi.pid
nginx -p "$PWD/" -c deploy/nginx.conf -e .run/nginx.error.log
for i in $(seq 60); do
    curl -sf -o /dev/null http://localhost:8080/Login.aspx && break
    sleep 1
done
echo "Sign in (any user code): http://localhost:8080/Login.aspx"
echo "The page:                http://localhost:8080/EMR/PastPersonalHistory.aspx?pt_no=P1001&VisitNo=V101&DoCode=D01&Popup=N"
