#!/bin/bash
# Builds and serves the example page on http://127.0.0.1:8080/; "./run.sh test" also runs the tests.
set -e
cd "$(dirname "$0")"
packages="mono-fastcgi-server4 nginx-light mariadb-server"
[ "$1" = test ] && packages="$packages chromium chromium-driver"
if ! dpkg -s $packages >/dev/null 2>&1; then
    apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y $packages
fi
dotnet build src/App.vbproj
mkdir -p log
pkill -f fastcgi-mono-server4 || true
[ -f log/nginx.pid ] && kill "$(cat log/nginx.pid)" 2>/dev/null || true
service mariadb start
mariadb -e "DROP DATABASE IF EXISTS tradefinance; CREATE DATABASE tradefinance;
    CREATE OR REPLACE USER tradefinance@localhost IDENTIFIED BY 'tradefinance';
    GRANT ALL ON tradefinance.* TO tradefinance@localhost;"
cat db/schema.sql db/sample.sql | mariadb tradefinance
PATH="$PWD/stubs:$PATH" nohup fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9000 > log/mono.log 2>&1 &
sleep 1
nginx -p "$PWD/" -c nginx.conf
if [ "$1" = test ]; then
    for i in $(seq 60); do curl -sf -o /dev/null 127.0.0.1:8080/Default.aspx && break; sleep 1; done
    dotnet test tests/Tests.vbproj
fi
