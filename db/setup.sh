#!/usr/bin/env bash
# Starts the machine's PostgreSQL on localhost and (re)creates the suite's database "LorbeVo"
# from the SQL files of this folder, in the order of their names (psql variable pc_nom: this
# machine's name, for the ZZZ_Pc row of the seed).
# The password of the postgres account is the one the programs connect with (setting PGPASSWORD_TS).
set -euo pipefail
cd "$(dirname "$0")"
ver=$(ls /usr/lib/postgresql | sort -n | tail -1)
pg_lsclusters | grep -q "^$ver *main" || pg_createcluster "$ver" main >/dev/null
pg_ctlcluster "$ver" main start 2>/dev/null || true
for i in $(seq 30); do pg_isready -q -h localhost && break; sleep 1; done
psql_su() { su postgres -c "psql -v ON_ERROR_STOP=1 -q $*"; }
psql_su "-c \"ALTER USER postgres PASSWORD '${PGPASSWORD_TS:-DB_PASSWORD}'\""
psql_su "-c 'DROP DATABASE IF EXISTS \"LorbeVo\" WITH (FORCE)'"
psql_su "-c \"CREATE DATABASE \\\"LorbeVo\\\" ENCODING 'UTF8' TEMPLATE template0\""
for f in $(ls *.sql 2>/dev/null | sort); do
  su postgres -c "psql -v ON_ERROR_STOP=1 -v pc_nom='$(hostname)' -q -d LorbeVo -f '$PWD/$f'" >/dev/null
done
echo "database LorbeVo ready"
