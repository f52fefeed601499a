#!/usr/bin/env bash
# Starts the page for a user: builds src/, then serves it with Debian's fastcgi-mono-server4 behind
# nginx, both on 127.0.0.1, until stopped (Ctrl-C).
#   ./start.sh [PORT] [WEB_ROOT]      defaults: 8080 and ./src
# The page: http://127.0.0.1:PORT/Theatre/TheatreBookingBegning.aspx
# The database (WEB_ROOT/App_Data/theatre.db) is created from schema.sql and seed.sql when missing.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
port=${1:-8080}
root=$(cd "${2:-$here/src}" && pwd)
fcgi_port=$((port + 1000))
[ "${SKIP_BUILD:-}" = 1 ] || dotnet build "$here/src/App.vbproj" -nologo -v q
# jQuery comes from Debian's libjs-jquery.
mkdir -p "$root/Scripts"
cp /usr/share/javascript/jquery/jquery.min.js "$root/Scripts/jquery.min.js"
run=$(mktemp -d)
# nginx's workers (not root) buffer large form posts and pages in tmp/.
mkdir -p "$run/tmp" && chmod 711 "$run" && chmod 777 "$run/tmp"
cat > "$run/nginx.conf" <<CONF
worker_processes 1;
pid $run/nginx.pid;
error_log $run/error.log;
events { worker_connections 64; }
http {
    access_log off;
    client_body_temp_path $run/tmp/body;
    fastcgi_temp_path $run/tmp/fastcgi;
    proxy_temp_path $run/tmp/proxy;
    uwsgi_temp_path $run/tmp/uwsgi;
    scgi_temp_path $run/tmp/scgi;
    server {
        listen 127.0.0.1:$port;
        root $root;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$fcgi_port;
        }
    }
}
CONF
fastcgi-mono-server4 /applications=/:"$root" /socket=tcp:127.0.0.1:$fcgi_port > "$run/fastcgi.log" 2>&1 &
fcgi=$!
nginx -c "$run/nginx.conf" -p "$run" -g 'daemon off;' &
web=$!
trap 'kill $web $fcgi 2>/dev/null; wait; rm -rf "$run"' EXIT INT TERM
echo "Serving http://127.0.0.1:$port/Theatre/TheatreBookingBegning.aspx (logs in $run)"
wait -n
