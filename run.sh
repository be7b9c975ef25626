#!/usr/bin/env bash
# ./run.sh test   installs what is missing, starts MariaDB, loads the schema, builds, serves the page and runs the tests
# ./run.sh serve  the same set-up, then serves the page until stopped (Ctrl+C)
set -euo pipefail
cd "$(dirname "$0")"
mode=${1:-serve}
PORT=${PORT:-8087}
FCGI_PORT=${FCGI_PORT:-9087}
export EXPENSE_URL="http://127.0.0.1:$PORT/ExpenseDocument.aspx"

packages="mono-complete mono-fastcgi-server4 nginx-light mariadb-server mariadb-client odbc-mariadb unixodbc"
if ! dpkg -s $packages >/dev/null 2>&1; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y $packages
fi
service mariadb start
mariadb --default-character-set=utf8mb4 < db/schema.sql
dotnet build src/App.vbproj

run=$(mktemp -d)
cat > "$run/nginx.conf" <<CONF
daemon off;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
    access_log off;
    client_body_temp_path $run;
    fastcgi_temp_path $run;
    server {
        listen 127.0.0.1:$PORT;
        root $PWD/src;
        location / {
            fastcgi_pass 127.0.0.1:$FCGI_PORT;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:$FCGI_PORT > "$run/fastcgi.log" 2>&1 &
fcgi=$!
nginx -c "$run/nginx.conf" &
web=$!
trap 'kill $fcgi $web 2>/dev/null || true' EXIT
for _ in $(seq 60); do
    curl -fs -o /dev/null "$EXPENSE_URL" && break
    sleep 2
done

if [ "$mode" = test ]; then
    dotnet test tests
else
    echo "Serving $EXPENSE_URL"
    wait $fcgi
fi
