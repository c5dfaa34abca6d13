#!/usr/bin/env bash
# Builds the CRM Groups page and serves it on http://127.0.0.1:8080/ (nginx in front of
# fastcgi-mono-server4, PostgreSQL for the database). "start.sh stop" stops what it started.
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD

stop() {
    [ -f /tmp/crm-nginx.pid ] && nginx -p "$ROOT/" -c nginx.conf -s stop 2>/dev/null || true
    [ -f /tmp/crm-fastcgi.pid ] && kill "$(cat /tmp/crm-fastcgi.pid)" 2>/dev/null || true
    rm -f /tmp/crm-fastcgi.pid
    sleep 1
}
if [ "${1:-}" = stop ]; then
    stop
    pg_ctlcluster 15 main stop 2>/dev/null || true
    exit 0
fi

missing=""
for p in mono-devel mono-fastcgi-server4 nginx-light binutils-mingw-w64-x86-64 postgresql; do
    dpkg -s "$p" >/dev/null 2>&1 || missing="$missing $p"
done
if [ -n "$missing" ]; then
    apt-get update -q
    DEBIAN_FRONTEND=noninteractive apt-get install -y -q $missing
fi

pg_ctlcluster 15 main start 2>/dev/null || true
if ! su postgres -c "psql -tAc \"SELECT 1 FROM pg_database WHERE datname = 'crm'\"" | grep -q 1; then
    su postgres -c "psql -c \"CREATE ROLE crm LOGIN PASSWORD 'crm'\" -c \"CREATE DATABASE crm OWNER crm\""
    PGPASSWORD=crm psql -h localhost -U crm -d crm -q -f src/App_Data/CRMSchema.sql
fi

dotnet build src/App.vbproj -nologo -v q
dotnet build stubs/Stubs.vbproj -nologo -v q

stop
nohup fastcgi-mono-server4 /applications=/:"$ROOT/src" /socket=tcp:127.0.0.1:9000 >/tmp/crm-fastcgi.log 2>&1 &
echo $! >/tmp/crm-fastcgi.pid
nginx -p "$ROOT/" -c nginx.conf
for i in $(seq 60); do
    [ "$(curl -s -o /dev/null -w '%{http_code}' http://127.0.0.1:8080/Login.aspx)" = 200 ] && break
    sleep 1
done
echo "CRM Groups: http://127.0.0.1:8080/CRM/CRMGroups.aspx"
