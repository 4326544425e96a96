#!/usr/bin/env bash
# Starts the SQL Server stand-in: Debian's PostgreSQL cluster, the database made from db/schema.sql
# when it does not exist yet (made anew with --fresh), then stubs/SqlServer on 127.0.0.1:port
# unless something already listens there.
# Usage: stubs/start-sqlserver.sh [database, produzione when none] [port, 1433 when none] [--fresh]
set -e
here=$(cd "$(dirname "$0")" && pwd)
root=$(dirname "$here")
db=${1:-produzione}
port=${2:-1433}
user=$(id -un)
as_postgres() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else sudo -u postgres "$@"; fi; }

version=$(ls /usr/lib/postgresql | sort -n | tail -n 1)
pg_lsclusters -h | grep -q . || as_postgres pg_createcluster "$version" main
pg_lsclusters -h | grep -q online || as_postgres pg_ctlcluster "$version" main start
as_postgres psql -tAc "SELECT 1 FROM pg_roles WHERE rolname='$user'" | grep -q 1 || as_postgres createuser -s "$user"
[ "$3" = --fresh ] && dropdb --if-exists --force -h /var/run/postgresql "$db"
if ! psql -h /var/run/postgresql -d postgres -tAc "SELECT 1 FROM pg_database WHERE datname='$db'" | grep -q 1; then
    createdb -h /var/run/postgresql "$db"
    psql -q -h /var/run/postgresql -v ON_ERROR_STOP=1 -d "$db" -f "$root/db/schema.sql"
fi

listening() { (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null; }
if ! listening; then
    dotnet build -nologo -v q -c Release -o "$here/SqlServer/bin/out" "$here/SqlServer/SqlServer.vbproj" >/dev/null
    nohup dotnet "$here/SqlServer/bin/out/SqlServer.dll" "$port" "Host=/var/run/postgresql;Username=$user" \
        > "${TMPDIR:-/tmp}/sqlserver-$port.log" 2>&1 &
    for _ in $(seq 60); do listening && exit 0; sleep 0.5; done
    echo "the SQL Server stand-in did not start: see ${TMPDIR:-/tmp}/sqlserver-$port.log" >&2
    exit 1
fi
