#!/usr/bin/env bash
# Builds the demo web application and serves it at http://localhost:PORT/Default.aspx until stopped
# (Ctrl+C): fastcgi-mono-server4 on 127.0.0.1:FCGI_PORT behind nginx on 127.0.0.1:PORT.
# Usage: ./serve.sh [PORT [FCGI_PORT]]   (defaults 8080 and 9000)
# EXTRA_APPLICATIONS=/vpath:/physical/path serves another application beside the demo.
set -euo pipefail
top=$(cd "$(dirname "$0")" && pwd)
port=${1:-8080}
fcgi=${2:-9000}
site="$top/002_AdHoc/src"
run=$(mktemp -d)
chmod 755 "$run"

dotnet build "$site/AdHoc.vbproj" -nologo -v q

# SERVER_NAME is the host name the browser asked for, which the control's evaluation check reads.
grep -v SERVER_NAME /etc/nginx/fastcgi_params > "$run/fastcgi_params"
cat > "$run/nginx.conf" <<CONF
pid $run/nginx.pid;
error_log $run/error.log;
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
        server_name localhost;
        location / {
            root $site;
            index Default.aspx;
            fastcgi_index Default.aspx;
            fastcgi_pass 127.0.0.1:$fcgi;
            include $run/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_param SERVER_NAME \$host;
        }
    }
}
CONF

fastcgi-mono-server4 /applications=/:"$site"${EXTRA_APPLICATIONS:+,$EXTRA_APPLICATIONS} /socket=tcp:127.0.0.1:"$fcgi" &
fpid=$!
nginx -c "$run/nginx.conf" -g 'daemon off;' &
npid=$!
trap 'kill $npid $fpid 2>/dev/null; wait 2>/dev/null; rm -rf "$run"' EXIT
trap 'exit 0' INT TERM
echo "Serving http://localhost:$port/Default.aspx (Ctrl+C stops it)"
wait
