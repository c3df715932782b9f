#!/usr/bin/env bash
# スタブ: レセプトシステムのデータベースの代用品です。Debian の PostgreSQL 15 を 127.0.0.1 で起動し、
# データベース orca（ユーザー orca / パスワード orca）を作ってスキーマ orca_schema.sql を読み込みます。
# 使い方: stubs/orca_db.sh   （ポートは ORCA_DB_PORT、既定 55432。データは ORCA_DB_DIR、既定 /tmp/orca_pgdata）
set -eu
here=$(cd "$(dirname "$0")" && pwd)
port=${ORCA_DB_PORT:-55432}
data=${ORCA_DB_DIR:-/tmp/orca_pgdata}
bin=$(dirname "$(readlink -f "$(command -v pg_ctl || echo /usr/lib/postgresql/15/bin/pg_ctl)")")
as_pg() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }

if ! as_pg "$bin/pg_ctl" -D "$data" status >/dev/null 2>&1; then
  if [ ! -f "$data/PG_VERSION" ]; then
    mkdir -p "$data"; [ "$(id -u)" = 0 ] && chown postgres "$data"
    as_pg "$bin/initdb" -D "$data" -U postgres -E UTF8 --locale=C.UTF-8 -A trust >/dev/null
  fi
  as_pg "$bin/pg_ctl" -D "$data" -l "$data/log" -w -o "-h 127.0.0.1 -p $port -k /tmp" start >/dev/null
fi

psql_pg() { as_pg psql -h 127.0.0.1 -p "$port" -U postgres -v ON_ERROR_STOP=1 -qAt "$@"; }
if [ -z "$(psql_pg -c "SELECT 1 FROM pg_database WHERE datname='orca'")" ]; then
  [ -n "$(psql_pg -c "SELECT 1 FROM pg_roles WHERE rolname='orca'")" ] || psql_pg -c "CREATE ROLE orca LOGIN PASSWORD 'orca'"
  psql_pg -c "CREATE DATABASE orca OWNER orca ENCODING 'UTF8' TEMPLATE template0"
  PGPASSWORD=orca psql -h 127.0.0.1 -p "$port" -U orca -d orca -v ON_ERROR_STOP=1 -q -f "$here/orca_schema.sql"
fi
echo "stand-in database: 127.0.0.1:$port orca (user orca, password orca)"
