#!/bin/bash
# Starts the SQL Server stand-in (README.md): a PostgreSQL cluster on 127.0.0.1:54329 (if none runs), then the
# TDS server on 127.0.0.1:1433 in the background; attaches the base database DETv1.1 when the server lacks it.
# Usage: start.sh [path/to/DETv1.1.mdf]   (or DETV_MDF=path; default: the FinDefTax build output, else its source)
set -e
HERE="$(cd "$(dirname "$0")" && pwd)"
ROOT="$(cd "$HERE/../.." && pwd)"
RUN=/var/tmp/sqlserver-standin
PGDATA="$RUN/pgdata"
PGPORT=54329
MDF="${1:-${DETV_MDF:-$ROOT/011_FinDefTax/src/bin/Debug/DETv1.1.mdf}}"
[ -f "$MDF" ] || [ -n "${1:-${DETV_MDF:-}}" ] || MDF="$ROOT/011_FinDefTax/src/DETv1.1.mdf"
mkdir -p "$RUN"
PGBIN="$(dirname "$(readlink -f "$(command -v initdb || echo /usr/local/bin/initdb)")")"
[ -x "$PGBIN/initdb" ] || PGBIN="$(ls -d /usr/lib/postgresql/*/bin | tail -1)"
asdb() { if [ "$(id -u)" = 0 ]; then su postgres -s /bin/bash -c "$*"; else bash -c "$*"; fi; }
if [ "$(id -u)" = 0 ]; then
  id postgres >/dev/null 2>&1 || useradd -r -m -s /bin/bash postgres
  chown postgres "$RUN"
fi
if [ ! -f "$PGDATA/PG_VERSION" ]; then
  asdb "'$PGBIN/initdb' -D '$PGDATA' -U postgres --auth=trust -E UTF8 --locale=C.UTF-8 >'$RUN/initdb.log' 2>&1"
fi
if ! asdb "'$PGBIN/pg_ctl' -D '$PGDATA' status" >/dev/null 2>&1; then
  asdb "'$PGBIN/pg_ctl' -D '$PGDATA' -l '$RUN/postgres.log' -w -o \"-p $PGPORT -k /tmp -c listen_addresses=127.0.0.1 -c max_connections=300\" start" >/dev/null
fi
# Build and start the stand-in.
dotnet build "$HERE/SqlServerStandIn.vbproj" -c Release -o "$RUN/bin" -nologo -v q >"$RUN/build.log" 2>&1 || { cat "$RUN/build.log"; exit 1; }
if [ -f "$RUN/standin.pid" ] && kill -0 "$(cat "$RUN/standin.pid")" 2>/dev/null; then
  kill "$(cat "$RUN/standin.pid")"; sleep 1
fi
nohup dotnet "$RUN/bin/SqlServerStandIn.dll" >>"$RUN/standin.log" 2>&1 &
echo $! >"$RUN/standin.pid"
for i in $(seq 1 60); do
  if (echo >/dev/tcp/127.0.0.1/1433) 2>/dev/null; then break; fi
  sleep 0.5
done
(echo >/dev/tcp/127.0.0.1/1433) 2>/dev/null || { echo "stand-in did not start:"; cat "$RUN/standin.log"; exit 1; }
# Attach the base database when the server has none.
if ! psql -h 127.0.0.1 -p $PGPORT -U postgres -d postgres -tAc "SELECT 1 FROM pg_database WHERE datname='DETv1.1'" | grep -q 1; then
  if [ -f "$MDF" ]; then
    # attached from a copy: a later sp_detach_db writes the database back to the file it came from
    cp "$MDF" "$RUN/DETv1.1.mdf"
    dotnet "$RUN/bin/SqlServerStandIn.dll" --attach DETv1.1 "$RUN/DETv1.1.mdf"
  else
    echo "note: no database DETv1.1 and no file $MDF to attach"
  fi
fi
echo "SQL Server stand-in on 127.0.0.1:1433 (User ID=sa; Password=FinDefTax2026); log: $RUN/standin.log"
echo "stop it with: bash $HERE/stop.sh"
