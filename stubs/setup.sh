#!/usr/bin/env bash
# Stand-in setup: installs and starts what MT1267 runs on here (mono, Xvfb, fonts, PostgreSQL in
# place of the Oracle server, a CUPS-PDF queue in place of the printer) and loads src/DB/MT1267.sql
# once. Safe to run again.
set -e
cd "$(dirname "$0")/.."
need=""
for p in mono-devel xvfb xauth postgresql fonts-ipafont-gothic cups printer-driver-cups-pdf; do
    dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
fi
# mono's print preview needs a printer: the default queue PDF writes to ~/PDF.
pgrep -x cupsd >/dev/null || cupsd
for i in $(seq 30); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 1; done
lpadmin -p PDF -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd -E 2>/dev/null
lpadmin -d PDF
ver=$(ls /usr/lib/postgresql | sort -n | tail -1)
pg_lsclusters -h | grep -q "^$ver main" || pg_createcluster "$ver" main >/dev/null
pg_ctlcluster "$ver" main start >/dev/null 2>&1 || pg_ctlcluster "$ver" main status >/dev/null
psql_pg() { su postgres -c "psql -qtA -v ON_ERROR_STOP=1 $*"; }
for i in $(seq 30); do psql_pg "-c 'SELECT 1'" >/dev/null 2>&1 && break; sleep 1; done
[ "$(psql_pg "-c \"SELECT 1 FROM pg_roles WHERE rolname='mate'\"")" = 1 ] || psql_pg "-c \"CREATE ROLE mate LOGIN PASSWORD 'mate'\""
[ "$(psql_pg "-c \"SELECT 1 FROM pg_database WHERE datname='mate'\"")" = 1 ] || psql_pg "-c 'CREATE DATABASE mate OWNER mate'"
export PGPASSWORD=mate
mate() { psql -q -h localhost -U mate -d mate -v ON_ERROR_STOP=1 "$@"; }
[ "$(mate -tA -c "SELECT to_regclass('m_tanto') IS NOT NULL")" = t ] || mate -f src/DB/MT1267.sql
# The stand-in's own part: Oracle's DUAL with SYSDATE, and two sample operators of company 1.
mate <<'SQL'
CREATE OR REPLACE VIEW DUAL AS SELECT LOCALTIMESTAMP(0) AS SYSDATE;
INSERT INTO M_TANTO (KAISYA, CD, NM, PASSWORD, LVL) VALUES (1, 1, '山田 太郎', 0, 1), (1, 2, '鈴木 花子', 1234, 1)
    ON CONFLICT (KAISYA, CD) DO NOTHING;
SQL
