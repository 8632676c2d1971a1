#!/bin/bash
# Installs what is missing, starts MariaDB, makes the database from the schema with the sample data, builds the site
# and serves it with fastcgi-mono-server4 behind nginx on http://127.0.0.1:$PORT/ (default 8080).
# `./start.sh stop` stops the servers that it started.
set -e
cd "$(dirname "$0")"
ROOT=$PWD RUN=$PWD/run PORT=${PORT:-8080} FASTCGI_PORT=${FASTCGI_PORT:-9000}
mkdir -p "$RUN"
for pid in "$RUN"/*.pid; do [ -f "$pid" ] && kill "$(cat "$pid")" 2>/dev/null; rm -f "$pid"; done
[ "$1" = stop ] && exit 0

if ! command -v fastcgi-mono-server4 >/dev/null || ! command -v nginx >/dev/null || ! command -v mysqld >/dev/null || ! command -v mcs >/dev/null || ! command -v curl >/dev/null; then
    apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y mono-devel mono-fastcgi-server4 nginx mariadb-server curl
fi
service mariadb start
mysql -uroot < src/App_Data/schema.sql
mysql -uroot inventory < src/App_Data/sample.sql
dotnet build src/App.vbproj

MONO_IOMAP=all fastcgi-mono-server4 /applications=/:"$ROOT/src" /socket=tcp:127.0.0.1:$FASTCGI_PORT > "$RUN/fastcgi.log" 2>&1 &
echo $! > "$RUN/fastcgi.pid"
cat > "$RUN/nginx.conf" <<CONF
daemon off;
pid $RUN/nginx.run;
error_log $RUN/nginx.log;
events {}
http {
    access_log off;
    client_body_temp_path $RUN/tmp; proxy_temp_path $RUN/tmp; fastcgi_temp_path $RUN/tmp; uwsgi_temp_path $RUN/tmp; scgi_temp_path $RUN/tmp;
    server {
        listen 127.0.0.1:$PORT;
        root $ROOT/src;
        location / {
            fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
nginx -c "$RUN/nginx.conf" > "$RUN/nginx.out" 2>&1 &
echo $! > "$RUN/nginx.pid"
for i in $(seq 60); do curl -sf -o /dev/null "http://127.0.0.1:$PORT/login.aspx" && break; sleep 1; done
echo "Serving http://127.0.0.1:$PORT/ (sign in: login.aspx?user=name)"
