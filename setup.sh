#!/usr/bin/env bash
# Brings up what the program needs on this machine (Debian); safe to run twice.
# PostgreSQL behind the Oracle client stand-in, the cups-pdf queue as the printer's stand-in,
# Xvfb on :99 when there is no DISPLAY, and pdftotext for the tests.
set -euo pipefail
cd "$(dirname "$0")"
export DEBIAN_FRONTEND=noninteractive
apt-get update -q
apt-get install -y -q mono-complete xvfb postgresql cups printer-driver-cups-pdf fonts-ipafont-gothic poppler-utils

pg_ctlcluster 15 main status >/dev/null || pg_ctlcluster 15 main start
psql_su() { su postgres -c "psql -v ON_ERROR_STOP=1 -tAc \"$1\""; }
[ "$(psql_su "SELECT 1 FROM pg_roles WHERE rolname = 'frmmaker'")" = 1 ] ||
    psql_su "CREATE ROLE frmmaker LOGIN PASSWORD 'frmmaker'"
[ "$(psql_su "SELECT 1 FROM pg_database WHERE datname = 'frmmaker'")" = 1 ] ||
    psql_su "CREATE DATABASE frmmaker OWNER frmmaker"
for sql in stubs/Oracle.DataAccess/oracle_compat.sql src/schema.sql; do
    PGPASSWORD=frmmaker PGOPTIONS=--client-min-messages=warning psql -v ON_ERROR_STOP=1 -q -h localhost -U frmmaker -d frmmaker -f "$sql"
done

cups_up() { lpstat -r 2>/dev/null | grep -qx 'scheduler is running'; }
if ! cups_up; then
    nohup /usr/sbin/cupsd -f >/dev/null 2>&1 &
    for _ in $(seq 30); do cups_up && break; sleep 1; done
fi
lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF

if [ -z "${DISPLAY:-}" ] && ! pgrep -x Xvfb >/dev/null; then
    nohup Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    sleep 1
fi
