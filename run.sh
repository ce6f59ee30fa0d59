#!/usr/bin/env bash
# Builds the site and starts it on http://127.0.0.1:8080/ (PostgreSQL with the schema, fastcgi-mono-server4,
# nginx), installing Debian's packages where missing; "run.sh test" then adds two sites and runs the tests.
set -e
cd "$(dirname "$0")"
dpkg -s postgresql mono-fastcgi-server4 nginx-light curl >/dev/null 2>&1 ||
    { apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y --no-install-recommends postgresql mono-fastcgi-server4 nginx-light curl; }
dotnet build src/App.vbproj
mkdir -p obj
pg_ctlcluster 15 main start || true
runuser -u postgres -- psql -tc "SELECT 1 FROM pg_roles WHERE rolname = 'app'" | grep -q 1 ||
    runuser -u postgres -- psql -c "CREATE ROLE app LOGIN PASSWORD 'app'" -c "CREATE DATABASE app OWNER app"
export PGPASSWORD=app
psql -h 127.0.0.1 -U app -d app -f src/schema.sql
PATH="$PWD/stubs:$PATH" nohup fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9000 >obj/fastcgi.log 2>&1 &
nginx -p "$PWD/" -c nginx.conf
for i in $(seq 60); do curl -sfo /dev/null http://127.0.0.1:8080/default.aspx && break; sleep 1; done
if [ "$1" = test ]; then
    psql -h 127.0.0.1 -U app -d app -c "INSERT INTO SiteLocations VALUES (1, 'key-one'), (2, 'key-two') ON CONFLICT DO NOTHING"
    dotnet test tests
fi
