#!/usr/bin/env bash
# Builds and starts the stand-ins, after mapping the fonts the program names (stubs/fonts.conf):
# PMS's StockIO.dll and Config.exe (built into stubs/PMSFolder, the
# PMSFolder of stubs/CsBill.exe.xml); the printer, CUPS with a cups-pdf queue "PDF" (the default,
# writing into ~/PDF); then the SQL Server stand-in: PostgreSQL (creating and loading the database
# csbill on first use, or again with --reset) and the TDS listener on
# 127.0.0.1:${CSBILL_SQL_PORT:-14330}.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
top=$(cd "$here/.." && pwd)
port=${CSBILL_SQL_PORT:-14330}

for p in StockIO Config; do
    dotnet build "$here/$p/$p.vbproj" -o "$here/PMSFolder" -v q -nologo >/dev/null
done

# the fonts the program names, as the IPA fonts
cmp -s "$here/fonts.conf" /etc/fonts/conf.d/65-csbill.conf || { cp "$here/fonts.conf" /etc/fonts/conf.d/65-csbill.conf; fc-cache; }

pgrep -x cupsd >/dev/null || cupsd
lpstat -v PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
lpadmin -d PDF

pg_lsclusters -h | while read -r ver cluster _ status _; do
    [ "$status" = online ] || pg_ctlcluster "$ver" "$cluster" start
done
psql_pg() { runuser -u postgres -- psql -v ON_ERROR_STOP=1 -qtA "$@"; }
if [ "${1:-}" = --reset ]; then
    pkill -f SqlServerStandIn.dll || true
    psql_pg -c "drop database if exists csbill with (force)"
fi
if [ "$(psql_pg -c "select count(*) from pg_database where datname = 'csbill'")" = 0 ]; then
    [ "$(psql_pg -c "select count(*) from pg_roles where rolname = 'csbill'")" = 1 ] ||
        psql_pg -c "create role csbill login password 'csbill'"
    psql_pg -c "create database csbill owner csbill encoding 'UTF8' template template0"
    for f in "$top/stubs/pms/圃場DB.sql" "$top"/db/{schema,functions,procedures}.sql; do
        [ -f "$f" ] || continue
        PGPASSWORD=csbill psql -h 127.0.0.1 -U csbill -d csbill -v ON_ERROR_STOP=1 -q -f "$f"
    done
fi

if ! (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; then
    dotnet build "$here/sqlserver/SqlServerStandIn.vbproj" -c Release -o "$here/sqlserver/bin/out" -v q -nologo >/dev/null
    nohup dotnet "$here/sqlserver/bin/out/SqlServerStandIn.dll" --port "$port" >/tmp/csbill-sqlserver.log 2>&1 &
    for _ in $(seq 50); do
        (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null && break
        sleep 0.2
    done
fi
echo "SQL Server stand-in on 127.0.0.1:$port"
