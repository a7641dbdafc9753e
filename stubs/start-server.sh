#!/usr/bin/env bash
# Stands in for starting the product's server socket and its SQL Server databases: starts
# PostgreSQL 15, creates and loads the databases smarthq and smartbranch (from
# ServerSocket/schema.sql) when they are missing or were loaded from another schema.sql, builds stubs/ServerSocket if needed and starts it
# in the background on 127.0.0.1:${SERVER_PORT:-8099}/bin, then waits until it answers.
# Its pid and log go to ${SERVER_RUN_DIR:-/tmp/smart-server-socket-<port>}. Running it again while
# the server answers does nothing.
set -euo pipefail

HERE="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
PORT="${SERVER_PORT:-8099}"
DATABASES=(smarthq smartbranch)
RUN_DIR="${SERVER_RUN_DIR:-${TMPDIR:-/tmp}/smart-server-socket-$PORT}"
BUILD_DIR="$RUN_DIR/bin"
DLL="$BUILD_DIR/ServerSocket.dll"
mkdir -p "$RUN_DIR"
chmod 755 "$RUN_DIR"
cd "$RUN_DIR"

port_answers() { (exec 3<>"/dev/tcp/127.0.0.1/$PORT") 2>/dev/null; }
as_postgres() { if [ "$(id -un)" = postgres ]; then "$@"; else runuser -u postgres -- "$@"; fi; }

if port_answers; then
  echo "server socket already answers on port $PORT"
  exit 0
fi

# PostgreSQL
if ! command -v pg_ctlcluster >/dev/null; then
  apt-get update -q >/dev/null && apt-get install -y -q postgresql >/dev/null
fi
pg_ctlcluster 15 main start > /dev/null 2>&1 || true
for _ in $(seq 1 30); do
  as_postgres pg_isready -q && break
  sleep 1
done
as_postgres pg_isready -q

# Each database's comment holds the checksum of the schema.sql it was loaded from.
SCHEMA_SUM="$(md5sum < "$HERE/ServerSocket/schema.sql" | cut -d' ' -f1)"
for DB in "${DATABASES[@]}"; do
  if [ "$(as_postgres psql -tA -v db="$DB" <<< "SELECT shobj_description(oid, 'pg_database') FROM pg_database WHERE datname = :'db'")" != "$SCHEMA_SUM" ]; then
    echo "creating database $DB"
    as_postgres dropdb --if-exists "$DB"
    as_postgres createdb "$DB"
    if ! as_postgres psql -q -v ON_ERROR_STOP=1 -d "$DB" < "$HERE/ServerSocket/schema.sql" > "$RUN_DIR/schema-$DB.log" 2>&1; then
      cat "$RUN_DIR/schema-$DB.log" >&2
      as_postgres dropdb "$DB"
      exit 1
    fi
    as_postgres psql -q -d "$DB" <<< "COMMENT ON DATABASE $DB IS '$SCHEMA_SUM'"
  fi
done

# The server
if [ ! -f "$DLL" ] || [ -n "$(find "$HERE/ServerSocket" "$HERE/RemObjects" \( -name '*.vb' -o -name '*.vbproj' \) -not -path '*/obj/*' -newer "$DLL")" ]; then
  echo "building the server socket"
  dotnet build "$HERE/ServerSocket/ServerSocket.vbproj" -c Release -nologo -v q -o "$BUILD_DIR" > "$RUN_DIR/build.log" 2>&1 || { cat "$RUN_DIR/build.log" >&2; exit 1; }
fi

# It runs as the postgres user, whom PostgreSQL lets in over the local socket; its build output
# sits in the run folder so that user can read it wherever the repository is.
RUN_AS=()
if [ "$(id -un)" != postgres ]; then RUN_AS=(setpriv --reuid=postgres --regid=postgres --init-groups); fi
HOME="$RUN_DIR" DOTNET_CLI_HOME="$RUN_DIR" setsid nohup "${RUN_AS[@]}" dotnet "$DLL" "$PORT" "${DATABASES[@]}" > "$RUN_DIR/server.log" 2>&1 < /dev/null &
echo $! > "$RUN_DIR/server.pid"
for _ in $(seq 1 60); do
  if port_answers; then
    echo "server socket on http://127.0.0.1:$PORT/bin (pid $(cat "$RUN_DIR/server.pid"), log $RUN_DIR/server.log)"
    exit 0
  fi
  if ! kill -0 "$(cat "$RUN_DIR/server.pid")" 2>/dev/null; then break; fi
  sleep 1
done
echo "server socket did not start:" >&2
cat "$RUN_DIR/server.log" >&2
exit 1
