#!/bin/bash
# Starts the SQL Server stand-in (stubs/SqlServer, a replacement for Microsoft SQL Server):
# PostgreSQL (Debian's postgresql-15) and its role, a build of the stand-in if its sources
# changed, the stand-in in the background (until it listens), and then, if T-SQL script files
# are given, a fresh database made from them (batches separated by GO lines).
# Usage: start.sh [-d DATABASE] [SCRIPT.sql ...]
# Settings: sqlserver.conf beside this script; SQLSERVER_<KEY> environment variables override it.
set -e
DIR="$(cd "$(dirname "$0")" && pwd)"
export SQLSERVER_SETTINGS="${SQLSERVER_SETTINGS:-$DIR/sqlserver.conf}"
get() { local v; v=$(printenv "SQLSERVER_${1^^}" || true); if [ -n "$v" ]; then echo "$v"; else sed -n "s/^$1=//p" "$SQLSERVER_SETTINGS" | tr -d '\r'; fi; }
DB=$(get Database)
if [ "$1" = "-d" ]; then DB="$2"; shift 2; fi
ADDR=$(get Address); PORT=$(get Port); PGU=$(get PgUser); PGP=$(get PgPassword)

if [ ! -x /usr/lib/postgresql/15/bin/postgres ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq postgresql-15 >/dev/null
fi
pg_lsclusters -h | grep -Eq '^15 +main +[0-9]+ +online' || pg_ctlcluster 15 main start
su postgres -s /bin/sh -c "psql -qAt -v ON_ERROR_STOP=1" >/dev/null <<EOF
DO \$\$ BEGIN
  IF NOT EXISTS (SELECT 1 FROM pg_roles WHERE rolname = '$PGU') THEN CREATE ROLE "$PGU" LOGIN CREATEDB; END IF;
END \$\$;
ALTER ROLE "$PGU" PASSWORD '$PGP';
GRANT pg_signal_backend TO "$PGU";
EOF

DLL="$DIR/bin/Release/net10.0/SqlServer.dll"; STAMP="$DIR/bin/.built"
PIDF="$DIR/bin/sqlserver.pid"; LOG="$DIR/bin/sqlserver.log"
listening() { (exec 3<>"/dev/tcp/$ADDR/$PORT") 2>/dev/null; }
if [ ! -f "$DLL" ] || [ ! -f "$STAMP" ] || [ -n "$(find "$DIR" -maxdepth 1 \( -name '*.vb' -o -name '*.vbproj' \) -newer "$STAMP")" ]; then
  dotnet build -c Release -nologo -v q "$DIR/SqlServer.vbproj" >"$DIR/build.log" 2>&1 || { cat "$DIR/build.log" >&2; exit 1; }
  rm -f "$DIR/build.log"; touch "$STAMP"
  if [ -f "$PIDF" ] && grep -q SqlServer.dll "/proc/$(cat "$PIDF")/cmdline" 2>/dev/null; then
    kill "$(cat "$PIDF")"
    for i in $(seq 1 50); do listening || break; sleep 0.2; done
  fi
fi
if ! listening; then
  nohup dotnet "$DLL" >"$LOG" 2>&1 </dev/null &
  echo $! >"$PIDF"
  for i in $(seq 1 150); do listening && break; sleep 0.2; done
  listening || { echo "The SQL Server stand-in did not start; see $LOG" >&2; exit 1; }
fi
if [ $# -gt 0 ]; then dotnet "$DLL" --load "$DB" "$@"; fi
echo "SQL Server stand-in listening on $ADDR,$PORT (database $DB)"
