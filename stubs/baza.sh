#!/bin/bash
# Stand-in for the Optima databases on Microsoft SQL Server: starts PostgreSQL if it isn't running,
# (re)creates the role torvitro and the databases CDN_KNF_Konfiguracja and CDN_Firma, loads baza.sql.
set -e
cd "$(dirname "$0")"
pg_lsclusters -h | grep -q online || pg_ctlcluster "$(pg_lsclusters -h | awk 'NR==1{print $1}')" main start
psql_() { runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 "$@"; }
for baza in CDN_Firma CDN_KNF_Konfiguracja; do psql_ -c "DROP DATABASE IF EXISTS \"$baza\" WITH (FORCE)"; done
psql_ -c "DROP ROLE IF EXISTS torvitro" -c "CREATE ROLE torvitro LOGIN PASSWORD 'torvitro'"
for baza in CDN_Firma CDN_KNF_Konfiguracja; do psql_ -c "CREATE DATABASE \"$baza\" OWNER torvitro"; done
runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 -d postgres -f - < baza.sql
for baza in CDN_Firma CDN_KNF_Konfiguracja; do
  psql_ -d "$baza" -c "GRANT ALL ON ALL TABLES IN SCHEMA public, cdn TO torvitro; GRANT USAGE ON SCHEMA cdn, public TO torvitro" ; done
psql_ -d CDN_Firma -c "GRANT USAGE ON SCHEMA dbo, sys TO torvitro; GRANT SELECT ON sys.objects TO torvitro"
