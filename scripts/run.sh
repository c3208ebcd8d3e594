#!/usr/bin/env bash
# Starts MariaDB (own data folder, port 3307), the web API stand-in (port 8089) and Xvfb with
# openbox where DISPLAY is unset, then
#   run.sh test                     builds and runs all tests
#   run.sh start [HMREC|HMRECC|X] [appid] [mrno]   loads examples/sample-data.sql into an empty database and opens the form
set -euo pipefail
cd "$(dirname "$0")/.."
run=${HMREC_RUN:-/tmp/hmrec-run}
mkdir -p "$run"
export MONO_IOMAP=all

if ! mysqladmin --protocol=tcp -h127.0.0.1 -P3307 -uhm -phm ping >/dev/null 2>&1; then
  if [ ! -d "$run/db/mysql" ]; then
    mariadb-install-db --datadir="$run/db" --user="$(whoami)" --auth-root-authentication-method=socket >"$run/db-install.log" 2>&1
  fi
  mysqld --datadir="$run/db" --socket="$run/db.sock" --port=3307 --bind-address=127.0.0.1 \
    --lower-case-table-names=1 --user="$(whoami)" --skip-log-bin >"$run/db.log" 2>&1 &
  for _ in $(seq 60); do mysqladmin --socket="$run/db.sock" ping >/dev/null 2>&1 && break; sleep 1; done
  mysql --socket="$run/db.sock" -e "create database if not exists hmrec;
    create user if not exists 'hm'@'127.0.0.1' identified by 'hm';
    create user if not exists 'hm'@'localhost' identified by 'hm';
    grant all on hmrec.* to 'hm'@'127.0.0.1'; grant all on hmrec.* to 'hm'@'localhost';"
fi
mysql --protocol=tcp -h127.0.0.1 -P3307 -uhm -phm hmrec < db/schema.sql

if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -screen 0 1680x1050x24 >"$run/xvfb.log" 2>&1 &
  export DISPLAY=:99
  sleep 1
  # A window manager activates the form's window, as on a desktop (SendKeys goes to the active one).
  openbox >"$run/openbox.log" 2>&1 &
  sleep 1
fi

dotnet build stubs/WebApi/WebApi.vbproj -c Release -v q -nologo >"$run/webapi-build.log" || { cat "$run/webapi-build.log"; exit 1; }
if ! curl -s http://127.0.0.1:8089/ >/dev/null 2>&1; then
  mkdir -p "$run/web"
  mono stubs/WebApi/bin/Release/net48/WebApi.exe 8089 "$run/web" >"$run/webapi.log" 2>&1 &
  for _ in $(seq 30); do curl -s http://127.0.0.1:8089/ >/dev/null 2>&1 && break; sleep 1; done
fi
export HMREC_WEB_DATA="$run/web" CRYSTAL_PRINT_DIR="$run/prints"

case "${1:-test}" in
  test)
    dotnet test tests/ReceiptTests/ReceiptTests.vbproj -v q --nologo --blame-hang-timeout 300s --blame-hang-dump-type none ;;
  start)
    shift
    if [ "$(mysql --protocol=tcp -h127.0.0.1 -P3307 -uhm -phm hmrec -N -e 'select count(*) from hmconsultants')" = 0 ]; then
      mysql --protocol=tcp -h127.0.0.1 -P3307 -uhm -phm hmrec < examples/sample-data.sql
    fi
    [ -f "$run/web/appointments.json" ] || cp examples/appointments.json "$run/web/"
    dotnet build examples/Host/Host.vbproj -v q -nologo >"$run/host-build.log" || { cat "$run/host-build.log"; exit 1; }
    mono examples/Host/bin/Debug/net48/Host.exe "$@" ;;
esac
