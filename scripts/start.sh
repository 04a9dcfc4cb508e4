#!/bin/bash
# The program's start: MariaDB (data in .db/, schema from Database/ on a fresh folder), the SQL Server stand-in,
# fastcgi-mono-server4 serving two applications and nginx on 127.0.0.1:
#   /           Contracting (module 106): Web/ (also under /HighriseContracting/)
#   /Highrise/  the admin module (101): login (Web/Login.aspx, with its error page Web/DordezoSupportDesk.aspx) and the
#               stand-ins of its own pages (stubs/AdminModule),
#               from .run/Highrise; /Login.aspx redirects there. Each application has its own data-layer connection.
#   bash scripts/start.sh        start all, print the URL, stop all on Ctrl-C
#   bash scripts/start.sh up     start all in the background (the tests use this)
#   bash scripts/start.sh down   stop what 'up' started
set -euo pipefail
ROOT=$(cd "$(dirname "$0")/.." && pwd)
RUN=$ROOT/.run
DB=$ROOT/.db
# Ports: these must match Web/Web.config (the connection strings' Data Source and the site's own URLs).
DB_PORT=${DB_PORT:-3406}
TDS_PORT=${TDS_PORT:-14330}
FCGI_PORT=${FCGI_PORT:-9090}
SITE_PORT=${SITE_PORT:-8090}
mkdir -p "$RUN"

wait_for() { # command, what, seconds
  local i=0
  until eval "$1" >/dev/null 2>&1; do
    i=$((i + 1)); [ $i -gt $(($3 * 10)) ] && { echo "start: $2 did not come up" >&2; return 1; }
    sleep 0.1
  done
}

start_db() {
  local fresh=0
  if [ ! -d "$DB/data/mysql" ]; then
    fresh=1; mkdir -p "$DB/data"
    mariadb-install-db --user=root --datadir="$DB/data" --auth-root-authentication-method=normal \
      --skip-test-db --lower-case-table-names=1 > "$RUN/db-install.log" 2>&1
  fi
  mkdir -p "$RUN/tmp"
  mariadbd --no-defaults --user=root --datadir="$DB/data" --tmpdir="$RUN/tmp" --socket="$RUN/mysqld.sock" --port=$DB_PORT \
    --bind-address=127.0.0.1 --pid-file="$RUN/mysqld.pid" --skip-log-bin --lower-case-table-names=1 \
    --log-bin-trust-function-creators=1 > "$RUN/db.log" 2>&1 &
  echo $! > "$RUN/db.pid"
  wait_for "mariadb-admin --socket=$RUN/mysqld.sock -uroot ping" MariaDB 30
  if [ $fresh = 1 ]; then
    for f in "$ROOT"/Database/*.sql; do
      [ -e "$f" ] || continue
      mariadb --socket="$RUN/mysqld.sock" -uroot < "$f" || { echo "start: loading $f failed" >&2; rm -rf "$DB"; return 1; }
    done
    mariadb --socket="$RUN/mysqld.sock" -uroot -e "CREATE USER IF NOT EXISTS 'app'@'%' IDENTIFIED BY 'app';
      CREATE USER IF NOT EXISTS 'app'@'localhost' IDENTIFIED BY 'app'; GRANT ALL ON *.* TO 'app'@'%';
      GRANT ALL ON *.* TO 'app'@'localhost'; FLUSH PRIVILEGES;"
  fi
}

start_tds() {
  dotnet "$ROOT/stubs/SqlServer/bin/SqlServer.dll" $TDS_PORT 127.0.0.1 $DB_PORT > "$RUN/tds.log" 2>&1 &
  echo $! > "$RUN/tds.pid"
  wait_for "bash -c '</dev/tcp/127.0.0.1/$TDS_PORT'" "the SQL Server stand-in" 30
}

start_smtp() {
  python3 "$ROOT/stubs/Smtp/smtp.py" 2525 "$RUN/mail" > "$RUN/smtp.log" 2>&1 &
  echo $! > "$RUN/smtp.pid"
  wait_for "bash -c '</dev/tcp/127.0.0.1/2525'" "the SMTP stand-in" 10
}

start_site() {
  # The server runs from a copy whose config keeps it alive when a finalizer throws (Mono's OleDbConnection,
  # which the Excel import creates, throws NotImplementedException even from its finalizer).
  mkdir -p "$RUN/fastcgi"
  cp /usr/lib/mono/4.5/fastcgi-mono-server4.exe "$RUN/fastcgi/"
  cat > "$RUN/fastcgi/fastcgi-mono-server4.exe.config" <<CONF
<configuration><dllmap dll="fpm_helper" target="libfpm_helper.so"/>
<runtime><legacyUnhandledExceptionPolicy enabled="1"/></runtime></configuration>
CONF
  # The admin module's folder: login, its error page and what they link from Web/, the admin module's stand-in pages from stubs/.
  rm -rf "$RUN/Highrise"; mkdir -p "$RUN/Highrise"
  for f in bin Web.config Login.aspx DordezoSupportDesk.aspx Scripts Resources Images; do ln -s "$ROOT/Web/$f" "$RUN/Highrise/$f"; done
  ln -s "$ROOT"/stubs/AdminModule/* "$RUN/Highrise/"
  (cd "$ROOT/Web" && exec env PATH="$ROOT/scripts/tools:$PATH" MONO_IOMAP=all mono "$RUN/fastcgi/fastcgi-mono-server4.exe" \
    --applications=/Highrise:"$RUN/Highrise",/:"$ROOT/Web" --socket=tcp:127.0.0.1:$FCGI_PORT --loglevels=Standard) > "$RUN/fcgi.log" 2>&1 &
  echo $! > "$RUN/fcgi.pid"
  mkdir -p "$RUN/nginx"
  cat > "$RUN/nginx/nginx.conf" <<CONF
worker_processes 1; daemon off; pid $RUN/nginx/nginx.pid; error_log $RUN/nginx/error.log warn;
events { worker_connections 64; }
http { access_log off; client_max_body_size 50m; client_body_temp_path $RUN/nginx/b; fastcgi_temp_path $RUN/nginx/f;
  proxy_temp_path $RUN/nginx/p; uwsgi_temp_path $RUN/nginx/u; scgi_temp_path $RUN/nginx/s;
  fastcgi_read_timeout 300s;
  server { listen 127.0.0.1:$SITE_PORT; root $ROOT/Web;
    location ~* ^/(HighriseContracting/)?login\.aspx\$ { return 307 /Highrise/Login.aspx\$is_args\$args; }
    location /HighriseContracting/ { rewrite ^/HighriseContracting/(.*)\$ /\$1 last; }
    location / { index Default.aspx; fastcgi_index Default.aspx; fastcgi_pass 127.0.0.1:$FCGI_PORT;
      include /etc/nginx/fastcgi_params;
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name; fastcgi_param PATH_INFO ""; } } }
CONF
  nginx -c "$RUN/nginx/nginx.conf" -p "$RUN/nginx" > "$RUN/nginx.log" 2>&1 &
  echo $! > "$RUN/nginx.pid"
  wait_for "curl -s -o /dev/null -w '%{http_code}' http://127.0.0.1:$SITE_PORT/BusyPage.aspx | grep -q '^[234]'" "the site" 120
}

down() {
  for s in nginx fcgi smtp tds db; do
    if [ -f "$RUN/$s.pid" ]; then
      local pid; pid=$(cat "$RUN/$s.pid")
      kill "$pid" 2>/dev/null || true
      for _ in $(seq 50); do kill -0 "$pid" 2>/dev/null || break; sleep 0.1; done
      kill -9 "$pid" 2>/dev/null || true
      rm -f "$RUN/$s.pid"
    fi
  done
  pkill -f "fastcgi-mono-server4.exe --applications=/Highrise:$RUN/Highrise,/:$ROOT/Web " 2>/dev/null || true
}

up() {
  down
  start_db && start_tds && start_smtp && start_site || { down; exit 1; }
  echo "The site: http://127.0.0.1:$SITE_PORT/Highrise/Login.aspx (login); Contracting at http://127.0.0.1:$SITE_PORT/"
}

case "${1:-run}" in
  up) up ;;
  down) down ;;
  run) trap 'down; exit 0' INT TERM; up; echo "Ctrl-C stops it."; while true; do sleep 3600 & wait $!; done ;;
  *) echo "usage: start.sh [up|down]" >&2; exit 2 ;;
esac
