#!/usr/bin/env bash
# Installs what a fresh machine lacks, starts the stand-ins, then runs the command it is given:
# PostgreSQL on 127.0.0.1:54329 for the company's SQL Server database, CUPS with the cups-pdf
# queue as default printer, and Xvfb with the openbox window manager where there is no DISPLAY. Running it twice is harmless.
set -e
cd "$(dirname "$0")/.."
PACKAGES="mono-complete xvfb unixodbc odbc-postgresql postgresql cups printer-driver-cups-pdf poppler-utils openbox"
if ! dpkg -s $PACKAGES >/dev/null 2>&1; then
  apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q $PACKAGES >/dev/null
fi

PORT=54329 DATA=/var/lib/postgresql/modglmismatch
BIN=$(ls -d /usr/lib/postgresql/*/bin | tail -n 1)
if ! pg_isready -q -h 127.0.0.1 -p $PORT; then
  [ -d $DATA ] || runuser -u postgres -- $BIN/initdb -A trust -U postgres -D $DATA >/dev/null
  runuser -u postgres -- $BIN/pg_ctl -D $DATA -o "-h 127.0.0.1 -p $PORT -k /tmp" -l $DATA.log -w start >/dev/null
fi
if ! psql -h 127.0.0.1 -p $PORT -U postgres -lqt | grep -qw company; then
  createdb -h 127.0.0.1 -p $PORT -U postgres company
  cat db/schema.sql stubs/isnull.sql | psql -q -h 127.0.0.1 -p $PORT -U postgres company
fi

running() { lpstat -r 2>/dev/null | grep -q "scheduler is running"; }
running || cupsd
until running; do sleep 0.2; done
lpstat -v PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd -E 2>/dev/null
lpadmin -d PDF

if [ -z "$DISPLAY" ]; then
  export DISPLAY=:99
  if ! pgrep -x Xvfb >/dev/null; then
    rm -f /tmp/.X11-unix/X99 /tmp/.X99-lock
    Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    until [ -e /tmp/.X11-unix/X99 ]; do sleep 0.2; done
    openbox >/dev/null 2>&1 &
    sleep 1
  fi
fi
export MONO_IOMAP=all
"$@"
