#!/usr/bin/env bash
# Builds and starts the site on http://localhost:8080/ as root: PostgreSQL with the schema, the SQL
# Server stand-in of stubs/SqlServer, fastcgi-mono-server4 and nginx.
#   bash scripts/site.sh start    serve until Ctrl-C
#   bash scripts/site.sh test     serve while the tests in tests/ run, then stop
#   bash scripts/site.sh install  only install the Debian packages that are missing
set -euo pipefail
ROOT=$(cd "$(dirname "$0")/.." && pwd)
RUN=${JUKSKEI_RUN:-/tmp/jukskei-run}
DB=jukskei

install() {
    local missing=()
    command -v mono >/dev/null && command -v mcs >/dev/null || missing+=(mono-devel)
    command -v fastcgi-mono-server4 >/dev/null || missing+=(mono-fastcgi-server4)
    command -v nginx >/dev/null || missing+=(nginx-light)
    command -v pg_ctlcluster >/dev/null && ls /usr/lib/postgresql/*/bin/postgres >/dev/null 2>&1 || missing+=(postgresql)
    if [ ${#missing[@]} -gt 0 ]; then
        apt-get update
        DEBIAN_FRONTEND=noninteractive apt-get install -y "${missing[@]}"
    fi
}

wait_port() {
    for _ in $(seq 1 120); do
        (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null && return 0
        sleep 0.5
    done
    echo "nothing answers on port $1" >&2
    return 1
}

stop() {
    [ -f "$RUN/nginx.pid" ] && kill "$(cat "$RUN/nginx.pid")" 2>/dev/null || true
    jobs -p | xargs -r kill 2>/dev/null || true
    wait 2>/dev/null || true
}

database() {
    read -r version cluster _ < <(pg_lsclusters -h | head -n 1)
    pg_ctlcluster "$version" "$cluster" start 2>/dev/null || true
    wait_port 5432
    local psql=(runuser -u postgres -- psql -v ON_ERROR_STOP=1 -q)
    if [ -z "$("${psql[@]}" -tAc "SELECT 1 FROM pg_roles WHERE rolname = 'jukskei'")" ]; then
        "${psql[@]}" -c "CREATE ROLE jukskei LOGIN PASSWORD 'jukskei'"
    fi
    if [ -z "$("${psql[@]}" -tAc "SELECT 1 FROM pg_database WHERE datname = '$DB'")" ]; then
        "${psql[@]}" -c "CREATE DATABASE $DB OWNER jukskei"
        PGPASSWORD=jukskei psql -h localhost -U jukskei -d $DB -v ON_ERROR_STOP=1 -q \
            -c "CREATE SCHEMA dbo" -f "$ROOT/src/App_Data/Jukskei.sql"
    fi
}

start() {
    install
    dotnet build "$ROOT/src/JukskeiOnPointWeb.vbproj" -nologo -v q
    dotnet build "$ROOT/stubs/SqlServer/SqlServer.vbproj" -nologo -v q -o "$RUN/stubs"
    mkdir -p "$RUN"
    database
    trap stop EXIT
    dotnet "$RUN/stubs/SqlServer.dll" --port 1433 --postgres "Host=localhost;Port=5432" >"$RUN/sqlserver.log" 2>&1 &
    wait_port 1433
    fastcgi-mono-server4 /applications=/:"$ROOT/src" /socket=tcp:127.0.0.1:9000 >"$RUN/fastcgi.log" 2>&1 &
    sed -e "s|@RUN@|$RUN|g" -e "s|@SRC@|$ROOT/src|g" "$ROOT/scripts/nginx.conf" >"$RUN/nginx.conf"
    nginx -c "$RUN/nginx.conf" &
    wait_port 9000
    wait_port 8080
}

case "${1:-}" in
    install) install ;;
    start)
        start
        echo "The site is on http://localhost:8080/ (Ctrl-C stops it)"
        wait ;;
    test)
        start
        dotnet test "$ROOT/tests/JukskeiOnPointWeb.Tests/JukskeiOnPointWeb.Tests.vbproj" -nologo ;;
    *) echo "usage: bash scripts/site.sh start|test|install" >&2; exit 2 ;;
esac
