#!/usr/bin/env bash
# Starts the site on 127.0.0.1: nginx in front of mono-fastcgi-server4 serving src/, and prints
# its URL. The database src/App_Data/travel.db is created from db/schema.sql when there is none.
#   ./start.sh [port]      start (default port 8080)
#   ./start.sh stop        stop it
set -eu
root=$(cd "$(dirname "$0")" && pwd)
run=$root/.run
if [ "${1:-}" = stop ]; then
  [ -f "$run/nginx.pid" ] && kill "$(cat "$run/nginx.pid")" 2>/dev/null || true
  [ -f "$run/fastcgi.pid" ] && kill "$(cat "$run/fastcgi.pid")" 2>/dev/null || true
  rm -f "$run/nginx.pid" "$run/fastcgi.pid"
  exit 0
fi
port=${1:-8080}
fcgi=$((port + 1000))
mkdir -p "$run/tmp"
[ -f "$root/src/bin/App.dll" ] || dotnet build "$root/src/App.vbproj" -nologo -v q
[ -f "$root/src/App_Data/travel.db" ] || sqlite3 "$root/src/App_Data/travel.db" < "$root/db/schema.sql"
cat > "$run/nginx.conf" <<CONF
worker_processes 1;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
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
    root $root/src;
    location = /Admin/calendar/calendar.js { alias $root/stubs/calendar.js; }
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_pass 127.0.0.1:$fcgi;
    }
  }
}
CONF
export PATH="$root/stubs:$PATH" MONO_IOMAP=all
nohup fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:$fcgi > "$run/fastcgi.log" 2>&1 &
echo $! > "$run/fastcgi.pid"
nginx -c "$run/nginx.conf"
for _ in $(seq 1 120); do
  code=$(curl -s -o /dev/null -w '%{http_code}' "http://127.0.0.1:$port/Admin/login.aspx" || true)
  [ "$code" = 200 ] && break
  sleep 1
done
echo "http://127.0.0.1:$port/Admin/login.aspx"
