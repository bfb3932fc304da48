#!/usr/bin/env bash
# Starts the stand-in of Optima's company database: installs PostgreSQL when missing, starts it, and
# creates the role, the database and the schema of stubs/optima.sql (connection string "Optima" in
# src/App.config).
set -e
cd "$(dirname "$0")"
if ! compgen -G "/usr/lib/postgresql/*/bin/postgres" >/dev/null; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq postgresql >/dev/null
fi
[ -n "$(pg_lsclusters -h)" ] || pg_createcluster "$(ls /usr/lib/postgresql | sort -V | tail -1)" main >/dev/null
service postgresql start >/dev/null
until su postgres -c "pg_isready -q"; do sleep 1; done
psql_() { su postgres -c "psql -v ON_ERROR_STOP=1 -qtA $*"; }
[ -n "$(psql_ "-c \"SELECT 1 FROM pg_roles WHERE rolname='optima'\"")" ] ||
  psql_ "-c \"CREATE ROLE optima LOGIN PASSWORD 'optima'\""
[ -n "$(psql_ "-c \"SELECT 1 FROM pg_database WHERE datname='optima'\"")" ] ||
  psql_ "-c \"CREATE DATABASE optima OWNER optima\""
(echo "SET ROLE optima; SET client_min_messages = warning;"; cat optima.sql) | psql_ "-d optima"
