#!/usr/bin/env bash
# Builds the site and serves it on 127.0.0.1 with MariaDB, fastcgi-mono-server4 and nginx.
#   ./site.sh start   serves http://127.0.0.1:8080/AdminPanel/CompanyAdmins.aspx until Ctrl-C
#   ./site.sh test    builds and runs the tests against it, then stops
set -eu
cd "$(dirname "$0")"
root=$PWD
run=/tmp/companyadmins
db="mariadb --no-defaults --socket=$run/db.sock"
stop() { kill $(jobs -p) 2>/dev/null || true; wait; }
trap stop EXIT

dotnet build src -nologo -v q
rm -rf $run && mkdir -p $run
mariadb-install-db --no-defaults --datadir=$run/db --auth-root-authentication-method=normal >/dev/null
mariadbd --no-defaults --datadir=$run/db --socket=$run/db.sock --port=3307 --bind-address=127.0.0.1 --user=root 2>$run/db.log &
until $db -e "CREATE DATABASE companyadmins" 2>/dev/null; do sleep 1; done
$db companyadmins < src/App_Data/schema.sql
fastcgi-mono-server4 /applications=/:$root/src/ /socket=tcp:127.0.0.1:9001 >$run/mono.log 2>&1 &
nginx -p $root/src/ -c $root/conf/nginx.conf &
url=http://127.0.0.1:8080/AdminPanel/CompanyAdmins.aspx
until curl -s -o /dev/null $url; do sleep 1; done

if [ "${1:-start}" = test ]; then
    dotnet build tests -nologo -v q
    mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe tests/bin/Tests.dll
else
    echo "Site: $url (sign in as admin / admin). Ctrl-C stops it."
    wait
fi
