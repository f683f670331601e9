#!/bin/bash
# Stops the SQL Server stand-in and its PostgreSQL cluster (started by start.sh).
RUN=/var/tmp/sqlserver-standin
PGBIN="$(dirname "$(readlink -f "$(command -v pg_ctl || echo /usr/local/bin/pg_ctl)")")"
[ -f "$RUN/standin.pid" ] && kill "$(cat "$RUN/standin.pid")" 2>/dev/null && rm -f "$RUN/standin.pid"
if [ "$(id -u)" = 0 ]; then su postgres -s /bin/bash -c "'$PGBIN/pg_ctl' -D '$RUN/pgdata' -m fast stop"; else "$PGBIN/pg_ctl" -D "$RUN/pgdata" -m fast stop; fi
