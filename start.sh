#!/usr/bin/env bash
# Serves the SG grid's example page on localhost: installs what it needs, loads the database, builds,
# and starts fastcgi-mono-server4 behind nginx. "./start.sh test" then runs the browser tests.
set -e
cd "$(dirname "$0")"
root=$(pwd)
pkgs="mono-fastcgi-server4 nginx-light postgresql"
[ "$1" = test ] && pkgs="$pkgs chromium chromium-driver"
dpkg -s $pkgs >/dev/null 2>&1 || { apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y $pkgs; }

pg_ctlcluster 15 main start 2>/dev/null || true
su postgres -c "psql -c \"CREATE ROLE sg LOGIN PASSWORD 'sg'\" -c 'CREATE DATABASE sg OWNER sg'" 2>/dev/null || true
PGPASSWORD=sg psql -q -h localhost -U sg -d sg -f src/App_Data/sg.sql

(cd src && npm install --no-audit --no-fund)
dotnet build src/App.vbproj

# Ends the servers of an earlier run, then starts them again.
mkdir -p .run
for pid in .run/*.pid; do [ -f "$pid" ] && kill "$(cat "$pid")" && sleep 1; done
PATH="$root/stubs:$PATH" nohup fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:9000 >.run/fastcgi.log 2>&1 &
echo $! >.run/fastcgi.pid
cat >.run/nginx.conf <<CONF
pid $root/.run/nginx.pid; error_log $root/.run/nginx.log;
events {}
http { server { listen 127.0.0.1:8080; root $root/src; location / { fastcgi_pass 127.0.0.1:9000;
    include /etc/nginx/fastcgi_params; fastcgi_param PATH_INFO ""; fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name; } } }
CONF
nginx -c "$root/.run/nginx.conf"

url="http://localhost:8080/Default.aspx?account=100&status=Pending"
for i in $(seq 60); do curl -sf "$url" >/dev/null && break; sleep 2; done
echo "Serving $url"
[ "$1" != test ] || dotnet test tests
