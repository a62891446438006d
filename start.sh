#!/usr/bin/env bash
# Builds the site and serves it on http://127.0.0.1:$PORT (default 8080): fastcgi-mono-server4 behind nginx,
# with stubs/ first on PATH so that ASP.NET's page compiles reach stubs/vbnc. Ctrl+C stops both.
# SITE (a folder holding a built copy of src/; no build then) and FASTCGI_PORT (default 9000) may be set too.
set -eu
root=$(cd "$(dirname "$0")" && pwd)
port=${PORT:-8080}
fcgi=${FASTCGI_PORT:-9000}
if [ -z "${SITE:-}" ]; then
    dotnet build -nologo -v q "$root/src/App.vbproj"
fi
site=$(cd "${SITE:-$root/src}" && pwd)
run=$(mktemp -d)
chmod 755 "$run"
cat > "$run/nginx.conf" <<CONF
daemon off;
pid $run/nginx.pid;
error_log $run/error.log;
worker_processes 1;
events {}
http {
    access_log off;
    client_body_temp_path $run/body;
    fastcgi_temp_path $run/fastcgi;
    proxy_temp_path $run/proxy;
    uwsgi_temp_path $run/uwsgi;
    scgi_temp_path $run/scgi;
    server {
        listen 127.0.0.1:$port;
        root $site;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass 127.0.0.1:$fcgi;
        }
    }
}
CONF
trap 'kill $(jobs -p) 2>/dev/null; wait; rm -rf "$run"' EXIT
trap 'exit 0' INT TERM
PATH="$root/stubs:$PATH" fastcgi-mono-server4 /applications=/:"$site"/ /socket=tcp:127.0.0.1:"$fcgi" &
nginx -e "$run/error.log" -c "$run/nginx.conf" &
echo "Serving $site on http://127.0.0.1:$port/"
wait
