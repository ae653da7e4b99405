#!/usr/bin/env bash
# Builds and starts the site on http://localhost:8080/ as root: fastcgi-mono-server4 and nginx.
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

start() {
    install
    dotnet build "$ROOT/src/JukskeiOnPointWeb.vbproj" -nologo -v q
    mkdir -p "$RUN"
    trap stop EXIT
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
