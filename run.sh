#!/bin/bash
# Builds and serves the Appointment History page on 127.0.0.1 with its database until stopped.
# `bash run.sh test` serves it, runs the tests against it and stops what it started.
set -e
cd "$(dirname "$0")"
. ./settings.conf
packages="mono-runtime libmono-system-web4.0-cil libmono-system-web-extensions4.0-cil mono-fastcgi-server4 nginx mariadb-server curl"
if ! dpkg -s $packages >/dev/null 2>&1; then
    apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q $packages
fi
dotnet build src/App.vbproj
mkdir -p "$DATA_DIR"
data=$(realpath "$DATA_DIR")
db_port=$(grep -o 'Port=[0-9]*' src/Web.config | cut -d= -f2)
pids=()
trap 'kill "${pids[@]}" 2>/dev/null; wait' EXIT

[ -d "$data/db" ] || mariadb-install-db --user=root --datadir="$data/db" --auth-root-authentication-method=normal >"$data/db-install.log"
mariadbd --user=root --datadir="$data/db" --socket="$data/db.sock" --port="$db_port" --bind-address=127.0.0.1 --skip-log-bin 2>"$data/db.log" &
pids+=($!)
until mariadb-admin --socket="$data/db.sock" ping >/dev/null 2>&1; do sleep 0.5; done
mariadb --socket="$data/db.sock" -e 'USE portal' 2>/dev/null || mariadb --socket="$data/db.sock" <db/schema.sql

fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:"$FASTCGI_PORT" >"$data/fastcgi.log" 2>&1 &
pids+=($!)
cat >"$data/nginx.conf" <<CONF
daemon off;
pid $data/nginx.pid;
error_log $data/nginx.log;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:$WEB_PORT;
        root $PWD/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
        }
    }
}
CONF
nginx -c "$data/nginx.conf" &
pids+=($!)

export PAGE_URL="http://127.0.0.1:$WEB_PORT/PP/AppointmentHistory.aspx"
until curl -sf -o /dev/null "$PAGE_URL"; do sleep 1; done
echo "Appointment History: $PAGE_URL"
if [ "$1" = test ]; then
    dotnet test tests/AppointmentHistory.Tests.vbproj
else
    wait
fi
