#!/usr/bin/env bash
# Stand-in for the company's SQL Server: a PostgreSQL cluster of its own on 127.0.0.1 (trust auth)
# with db/schema.sql, an isnull() that works as SQL Server's does, and a few demo rows, loaded anew
# at each start.
# Settings: PGPORT (default 5499), ICPSTRU_PGDATA (the cluster's folder, default /tmp/icpstru-pg).
# The database is icpstru; the screen reaches it over ODBC with the driver "PostgreSQL Unicode".
set -e
top=$(cd "$(dirname "$0")/.." && pwd)
port=${PGPORT:-5499}
data=${ICPSTRU_PGDATA:-/tmp/icpstru-pg}
bin=$(ls -d /usr/lib/postgresql/*/bin | sort -V | tail -n 1)
aspg() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }
if [ ! -f "$data/PG_VERSION" ]; then
  mkdir -p "$data"
  [ "$(id -u)" != 0 ] || chown postgres "$data"
  aspg "$bin/initdb" -D "$data" -U postgres -A trust >/dev/null
fi
aspg "$bin/pg_ctl" -D "$data" status >/dev/null ||
  aspg "$bin/pg_ctl" -D "$data" -l "$data/log" -w -o "-c listen_addresses=127.0.0.1 -p $port -k /tmp" start >/dev/null
sql() { psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -p "$port" -U postgres "$@"; }
sql -d postgres -c "drop database if exists icpstru" -c "create database icpstru"
sql -d icpstru -f "$top/db/schema.sql"
sql -d icpstru <<'SQL'
create function isnull(anycompatible, anycompatible) returns anycompatible
    language sql immutable as 'select coalesce($1, $2)';
insert into adbranches values (1, 'Head Office', 'AED'), (2, 'Dubai Branch', 'AED'), (3, 'Muscat Branch', 'OMR'), (12, 'Sharjah Branch', 'AED');
insert into icitembrands values ('B01', 'Acme'), ('B02', 'Zenith');
insert into icitems values ('I001', 'Steel Bolt 10mm', 'PCS', 'B01', 0), ('I002', 'Copper Wire 2mm', 'ROLL', 'B01', 0),
    ('I003', 'PVC Pipe 1in', 'MTR', 'B02', null), ('I004', 'Old Hinge', 'PCS', 'B02', 1);
insert into icitems2026 select itemcode, itemdesc, pkngunit, brandcode from icitems;
insert into icitemrate values ('I001', 1, 10.00, 14.00), ('I001', 2, 10.50, 14.50), ('I001', 3, 1.10, 1.50),
    ('I002', 1, 40.00, 55.00), ('I002', 2, 41.00, 56.00), ('I003', 1, 3.25, 4.75), ('I003', 3, 0.35, 0.50),
    ('I004', 1, 2.00, 3.00), ('I001', 12, 10.25, 14.25);
insert into ictran2026 values
    ('I001', 1, 20, 1, 250.00, 1, 0), ('I001', 1, 5, -1, 62.50, 1, 0), ('I001', 1, 100, 1, 900.00, 1, 1),
    ('I001', 2, 8, 1, 84.00, 1, null), ('I001', 3, 10, 1, 11.00, 1, 0),
    ('I002', 1, 4, 1, 160.00, 1, 0), ('I002', 1, 2, 1, 999.00, 0, 0),
    ('I003', 1, 50, 1, 165.00, 2, 0), ('I003', 1, 10, -1, 33.00, 2, 0);
SQL
