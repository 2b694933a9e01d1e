#!/usr/bin/env bash
# bash run.sh start: builds the page, makes the database from stubs/seed.sql, starts the mail
#   server, fastcgi-mono-server4 and nginx on 127.0.0.1, and prints the address to open.
# bash run.sh test: the same, then runs the tests in tests/ against the running site.
# bash run.sh stop: stops what start started.
set -euo pipefail
cd "$(dirname "$0")"
root=$PWD
state=$root/.run
site_port=${SITE_PORT:-8088}
fcgi_port=${FCGI_PORT:-9099}
smtp_port=2525 # the PortNumber of EmailConfig in stubs/seed.sql

install_missing() {
  local need=() p
  for p in mono-devel mono-fastcgi-server4 nginx-light libmono-sqlite4.0-cil sqlite3 python3-aiosmtpd curl; do
    dpkg -s "$p" >/dev/null 2>&1 || need+=("$p")
  done
  if [ ${#need[@]} -gt 0 ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
  fi
}

stop() {
  local f
  for f in "$state"/*.pid; do
    [ -f "$f" ] || continue
    kill "$(cat "$f")" 2>/dev/null || true
    rm -f "$f"
  done
}

start() {
  install_missing
  stop
  dotnet build src/App.vbproj -nologo -v q
  mkdir -p "$state/mail/cur" "$state/mail/new" "$state/mail/tmp" src/App_Data
  rm -f src/App_Data/bank.db
  sqlite3 src/App_Data/bank.db < stubs/seed.sql
  /usr/bin/python3 -m aiosmtpd -n -l "127.0.0.1:$smtp_port" -c aiosmtpd.handlers.Mailbox "$state/mail" \
    >"$state/smtp.log" 2>&1 &
  echo $! >"$state/smtp.pid"
  MONO_IOMAP=all fastcgi-mono-server4 "/applications=/:$root/src" "/socket=tcp:127.0.0.1:$fcgi_port" \
    >"$state/fastcgi.log" 2>&1 &
  echo $! >"$state/fastcgi.pid"
  cat >"$state/nginx.conf" <<CONF
daemon off;
error_log $state/nginx-error.log;
pid $state/nginx.pid.txt;
events {}
http {
  include /etc/nginx/mime.types;
  access_log off;
  client_body_temp_path $state/body;
  fastcgi_temp_path $state/fastcgi;
  server {
    listen 127.0.0.1:$site_port;
    root $root/src;
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_pass 127.0.0.1:$fcgi_port;
    }
  }
}
CONF
  nginx -c "$state/nginx.conf" -p "$state" >"$state/nginx.log" 2>&1 &
  echo $! >"$state/nginx.pid"
  local i
  for i in $(seq 1 60); do
    curl -sfL -o /dev/null "http://127.0.0.1:$site_port/SignIn.ashx?clientId=1" && break
    sleep 1
  done
  echo "Open http://127.0.0.1:$site_port/SignIn.ashx?clientId=1"
}

case "${1:-start}" in
  start) start ;;
  stop) stop ;;
  test)
    start
    trap stop EXIT
    SITE_URL="http://127.0.0.1:$site_port" MAIL_DIR="$state/mail" dotnet test tests/Tests.vbproj -nologo
    ;;
  *) echo "usage: bash run.sh [start|test|stop]" >&2; exit 2 ;;
esac
