#!/bin/bash
# Starts the admission requisition page: PostgreSQL (with the database, its user and the schema
# where they are missing), the build into src/bin, fastcgi-mono-server4 and nginx on 127.0.0.1.
# Settings: PORT (nginx, 8080), FASTCGI_PORT (9000).
set -e
cd "$(dirname "$0")"
ROOT=$PWD RUN=$PWD/run PORT=${PORT:-8080} FASTCGI_PORT=${FASTCGI_PORT:-9000}
mkdir -p "$RUN"

pg_ctlcluster 15 main status >/dev/null || pg_ctlcluster 15 main start
psql_admin() { (cd /tmp && su postgres -c "psql -qtAc \"$1\""); }
[ "$(psql_admin "SELECT 1 FROM pg_roles WHERE rolname = 'emr'")" = 1 ] || psql_admin "CREATE ROLE emr LOGIN PASSWORD 'emr'"
[ "$(psql_admin "SELECT 1 FROM pg_database WHERE datname = 'emr'")" = 1 ] || psql_admin "CREATE DATABASE emr OWNER emr"
PGPASSWORD=emr PGOPTIONS=--client-min-messages=warning psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U emr emr -f src/App_Data/schema.sql

dotnet build src/App.vbproj -nologo -v q

[ -f "$RUN/fastcgi.pid" ] && kill "$(cat "$RUN/fastcgi.pid")" 2>/dev/null && sleep 1
fastcgi-mono-server4 /applications=/:"$ROOT/src" /socket=tcp:127.0.0.1:$FASTCGI_PORT >"$RUN/fastcgi.log" 2>&1 &
echo $! >"$RUN/fastcgi.pid"

cat >"$RUN/nginx.conf" <<CONF
pid $RUN/nginx.pid;
error_log $RUN/nginx-error.log;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:$PORT;
        root $ROOT/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
        }
    }
}
CONF
[ -f "$RUN/nginx.pid" ] && kill "$(cat "$RUN/nginx.pid")" 2>/dev/null && sleep 1
nginx -c "$RUN/nginx.conf"

URL="http://127.0.0.1:$PORT/IP/AdmissionRequisition.aspx?vdate=$(date +%d/%m/%Y)"
for i in $(seq 60); do curl -sf -o /dev/null "$URL" && break; sleep 1; done
echo "Open $URL"
