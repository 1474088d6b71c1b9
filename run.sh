#!/usr/bin/env bash
# ./run.sh start  - builds, starts the site on 127.0.0.1 and prints its address (Ctrl+C stops it)
# ./run.sh test   - builds, starts the site for the tests, runs them and stops what it started
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
SITE_PORT=${SITE_PORT:-8080}
FCGI_PORT=${FCGI_PORT:-9000}
RUN=$ROOT/.run
mkdir -p "$RUN"

DB_PORT=14330

build() {
  # App (the VB parts) and, on it, the ASP.* parts 006-008, each an assembly with its own string resource.
  dotnet build App008/App008.vbproj -c Release -nologo -v q
  dotnet build stubs/SqlServerStandIn -c Release -nologo -v q
}

# The SQL Server stand-in (stubs/SqlServerStandIn) on 127.0.0.1:14330, as Web.config names it.
start_db() {
  dotnet stubs/SqlServerStandIn/bin/Release/net10.0/SqlServerStandIn.dll --port $DB_PORT \
    --schema site/App_Data/schema.sql --db "$1" > "$RUN/db.log" 2>&1 &
  echo $! > "$RUN/db.pid.bg"
  for _ in $(seq 1 60); do
    grep -q "^listening" "$RUN/db.log" && return 0
    sleep 0.5
  done
  echo "the database stand-in did not start; see $RUN/db.log" >&2
  return 1
}

start_site() {
  export MONO_IOMAP=all
  # Mono takes its culture from LC_ALL or LANG. For C.UTF-8 it looks up a culture "c" and catches the failure, and the next
  # Response.End that a page calls inside Try/Catch on that thread is swallowed instead of ending the page.
  LC_ALL=en_US.UTF-8 fastcgi-mono-server4 /applications=/:"$ROOT/site" /socket=tcp:127.0.0.1:$FCGI_PORT > "$RUN/fastcgi.log" 2>&1 &
  echo $! > "$RUN/fastcgi.pid"
  mkdir -p "$RUN/nginx"
  cat > "$RUN/nginx.conf" <<CONF
daemon off;
pid $RUN/nginx.pid;
error_log $RUN/nginx-error.log;
events {}
http {
  client_body_temp_path $RUN/nginx; fastcgi_temp_path $RUN/nginx; proxy_temp_path $RUN/nginx;
  uwsgi_temp_path $RUN/nginx; scgi_temp_path $RUN/nginx;
  access_log off;
  charset utf-8;
  client_max_body_size 200m;
  include /etc/nginx/mime.types;
  server {
    listen 127.0.0.1:$SITE_PORT;
    root $ROOT/site;
    location / {
      fastcgi_pass 127.0.0.1:$FCGI_PORT;
      include /etc/nginx/fastcgi_params;
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_param PATH_INFO "";
    }
    # Plain files come from nginx: Mono's own static-file handler catches an exception of its own on the way, and
    # the next Response.End that a page calls inside Try/Catch on that thread is then swallowed (see LC_ALL above).
    location ~* \.(htm|html|js|css|xml|gif|jpe?g|png|bmp|ico|swf|flv|mp3|wma|txt|pdf|doc|xls|zip|rar)\$ {}
  }
}
CONF
  nginx -c "$RUN/nginx.conf" &
  echo $! > "$RUN/nginx.pid.bg"
  for _ in $(seq 1 120); do
    if curl -sf -o /dev/null "http://127.0.0.1:$SITE_PORT/Index.aspx"; then return 0; fi
    sleep 1
  done
  echo "the site did not answer; see $RUN/fastcgi.log" >&2
  return 1
}

stop_all() {
  for f in "$RUN"/*.pid.bg "$RUN"/fastcgi.pid; do
    [ -f "$f" ] && kill "$(cat "$f")" 2>/dev/null || true
    rm -f "$f"
  done
}

case "${1:-}" in
  start)
    build
    trap stop_all EXIT INT TERM
    start_db data/shop.db
    start_site
    echo "The site is at http://127.0.0.1:$SITE_PORT/Index.aspx (admin: http://127.0.0.1:$SITE_PORT/Admin.aspx)"
    wait
    ;;
  test)
    build
    dotnet build tests/SiteTests -c Release -nologo -v q
    trap stop_all EXIT INT TERM
    rm -f data/test.db
    start_db data/test.db
    start_site
    SITE_URL=http://127.0.0.1:$SITE_PORT dotnet test tests/SiteTests -c Release --no-build --logger "console;verbosity=normal" 2>&1 | tee "$RUN/test.log"
    ;;
  *)
    echo "usage: $0 start|test" >&2; exit 2 ;;
esac
