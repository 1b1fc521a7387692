#!/bin/bash
# STAND-IN databases: creates on this machine's PostgreSQL (the SQL Server stand-in's server) the
# role optima and the sample ERP databases, the configuration database CDN_KNF_Konfiguracja and
# the company database CDN_Firma_Demo, filled from konfiguracja.sql and firma.sql.
# A database that exists is left as it is; with --reset both are filled anew.
set -e
cd "$(dirname "$0")"
jako_postgres() { su postgres -c "psql -q -v ON_ERROR_STOP=1 -tA $*"; }
if [ "$(jako_postgres "-c \"SELECT 1 FROM pg_roles WHERE rolname = 'optima'\"")" != "1" ]; then
  jako_postgres "-c \"CREATE ROLE optima LOGIN CREATEDB PASSWORD 'optima'\""
fi
for baza in CDN_KNF_Konfiguracja:konfiguracja.sql CDN_Firma_Demo:firma.sql; do
  nazwa=${baza%%:*}; skrypt=${baza##*:}
  if [ "$(jako_postgres "-c \"SELECT 1 FROM pg_database WHERE datname = '$nazwa'\"")" != "1" ]; then
    jako_postgres "-c 'CREATE DATABASE \"$nazwa\" OWNER optima'"
  elif [ "$1" != "--reset" ]; then
    continue
  fi
  PGPASSWORD=optima psql -q -v ON_ERROR_STOP=1 -h localhost -U optima -d "$nazwa" -f "$skrypt" >/dev/null
done
