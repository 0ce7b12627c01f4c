#!/bin/bash
# ./run.sh test: installs what is missing, builds, loads the sample data, starts the site and runs the tests.
# ./run.sh start: the same without the tests; the site keeps running.
set -e
cd "$(dirname "$0")"
packages="curl mono-devel mono-fastcgi-server4 nginx-light mariadb-server chromium chromium-driver"
if ! dpkg -s $packages >/dev/null 2>&1; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y --no-install-recommends $packages
fi
if [ ! -f src/Script/jquery.datetimepicker.js ]; then
    tmp=$(mktemp -d)
    (cd "$tmp" && npm pack -q jquery-datetimepicker@2.5.21 && tar -xzf jquery-datetimepicker-2.5.21.tgz)
    mkdir -p src/CSS src/Script
    cp "$tmp/package/build/jquery.datetimepicker.full.js" src/Script/jquery.datetimepicker.js
    cp "$tmp/package/jquery.datetimepicker.css" src/CSS/
    rm -rf "$tmp"
fi
dotnet build src/App.vbproj
service mariadb start >/tmp/roombooking-db.log 2>&1
mariadb < db/schema.sql
pkill -f fastcgi-mono-server4 || true
nginx -p "$PWD/" -c conf/nginx.conf -s stop 2>/dev/null || true
PATH="$PWD/stubs:$PATH" nohup fastcgi-mono-server4 /applications=/:"$PWD/src/" /socket=tcp:127.0.0.1:9000 >/tmp/roombooking-site.log 2>&1 &
nginx -p "$PWD/" -c conf/nginx.conf </dev/null >/dev/null 2>&1
for i in $(seq 120); do curl -sf -o /dev/null http://127.0.0.1:8080/Login.aspx && break; sleep 1; done
if [ "$1" = test ]; then
    dotnet test tests/Tests.vbproj
else
    echo "Sign in at http://127.0.0.1:8080/Login.aspx"
fi
