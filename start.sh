#!/usr/bin/env bash
# Starts the site on 127.0.0.1: MariaDB (database app, loaded from src/App_Data/schema.sql), Mono's
# FastCGI server and nginx, then prints the page's address. Builds first if the site is not built.
# "./start.sh stop" stops the FastCGI server and nginx again.
set -euo pipefail
ROOT=$(cd "$(dirname "$0")" && pwd)
SITE="$ROOT/src"
RUN="$ROOT/run"
PORT=${PORT:-8080}
FCGI_PORT=${FCGI_PORT:-9000}
URL="http://127.0.0.1:$PORT/FrontDesk/ProcedureRateTabular.aspx"
mkdir -p "$RUN/tmp"

stop() {
  for p in nginx fastcgi; do
    if [ -f "$RUN/$p.pid" ]; then kill "$(cat "$RUN/$p.pid")" 2>/dev/null || true; rm -f "$RUN/$p.pid"; fi
  done
}
stop
[ "${1:-}" = stop ] && exit 0

[ -f "$SITE/bin/App.dll" ] || dotnet build "$SITE/App.vbproj"

service mariadb start >/dev/null
mariadb -e "CREATE DATABASE IF NOT EXISTS app; CREATE USER IF NOT EXISTS 'app'@'127.0.0.1' IDENTIFIED BY 'apppw'; GRANT ALL ON app.* TO 'app'@'127.0.0.1';"
mariadb app < "$SITE/App_Data/schema.sql"

fastcgi-mono-server4 /applications=/:"$SITE" /socket=tcp:127.0.0.1:"$FCGI_PORT" > "$RUN/fastcgi.log" 2>&1 &
echo $! > "$RUN/fastcgi.pid"

cat > "$RUN/nginx.conf" <<EOF
pid $RUN/nginx.pid;
error_log $RUN/nginx-error.log;
events {}
http {
    include /etc/nginx/mime.types;
    access_log off;
    client_body_temp_path $RUN/tmp/body;
    proxy_temp_path $RUN/tmp/proxy;
    fastcgi_temp_path $RUN/tmp/fastcgi;
    uwsgi_temp_path $RUN/tmp/uwsgi;
    scgi_temp_path $RUN/tmp/scgi;
    server {
        listen 127.0.0.1:$PORT;
        root $SITE;
        location / { return 404; }
        location /Include/ { }
        location /BlueTheme/ { }
        location ~ \.(aspx|axd)\$ {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$FCGI_PORT;
        }
    }
}
EOF
nginx -c "$RUN/nginx.conf"

for _ in $(seq 90); do
  curl -fs -o /dev/null "$URL" && { echo "$URL"; exit 0; }
  sleep 1
done
echo "the page did not answer at $URL; see $RUN/fastcgi.log" >&2
exit 1
