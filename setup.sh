# Sourced by start.sh and test.sh: installs what the machine lacks, builds, starts and stops the services.
set -euo pipefail
root=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)
data=$root/.data
db_port=54320
pg=/usr/lib/postgresql/15/bin
page_url=http://127.0.0.1:8080/Billing/PendingBillRefund.aspx

# install_missing [COMMAND:PACKAGE ...]: installs the packages whose commands the machine lacks.
install_missing() {
    local need=() pair
    for pair in mono:mono-complete $pg/initdb:postgresql-15 fastcgi-mono-server4:mono-fastcgi-server4 \
        nginx:nginx-light llvm-windres-14:llvm-14 curl:curl npm:npm "$@"; do
        command -v "${pair%%:*}" >/dev/null || need+=("${pair#*:}")
    done
    if ((${#need[@]})); then
        apt-get update -qq
        DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
    fi
}

build() {
    [ -d "$root/src/node_modules/jquery" ] || npm ci --prefix "$root/src" --no-audit --no-fund
    dotnet build "$root/src/App.vbproj" -nologo -v q
}

# start_db DIR: starts the cluster in DIR on the loopback port, creating it with the schema when new.
start_db() {
    local dir=$1 new=
    if [ ! -f "$dir/PG_VERSION" ]; then
        mkdir -p "$dir" && chown postgres "$dir" && chmod 700 "$dir"
        runuser -u postgres -- $pg/initdb -D "$dir" -A trust -U postgres >/dev/null
        new=1
    fi
    runuser -u postgres -- $pg/pg_ctl -D "$dir" -o "-h 127.0.0.1 -p $db_port -k /tmp" -l "$dir/server.log" -w start >/dev/null
    if [ -n "$new" ]; then
        $pg/createdb -h 127.0.0.1 -p $db_port -U postgres cas
        $pg/psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -p $db_port -U postgres -d cas -f "$root/src/App_Data/schema.sql"
    fi
}

stop_db() {
    runuser -u postgres -- $pg/pg_ctl -D "$1" -m fast stop >/dev/null 2>&1 || true
}

# start_site: fastcgi-mono-server4 serving src/, behind nginx, both on loopback; waits for the page.
start_site() {
    mkdir -p "$data/nginx/tmp"
    fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:9001 >"$data/fastcgi.log" 2>&1 &
    echo $! >"$data/fastcgi.pid"
    nginx -p "$data/nginx/" -c "$root/nginx.conf"
    for _ in $(seq 60); do
        curl -sf -o /dev/null "$page_url" && return
        sleep 1
    done
    echo "the page did not answer: see $data/fastcgi.log" >&2
    return 1
}

# stop_site: stops nginx and fastcgi-mono-server4 and returns once they have ended, freeing their ports.
stop_site() {
    local pids
    pids=$(cat "$data/fastcgi.pid" "$data/nginx/nginx.pid" 2>/dev/null) || true
    [ -f "$data/nginx/nginx.pid" ] && nginx -p "$data/nginx/" -c "$root/nginx.conf" -s stop 2>/dev/null || true
    [ -f "$data/fastcgi.pid" ] && kill "$(cat "$data/fastcgi.pid")" 2>/dev/null || true
    rm -f "$data/fastcgi.pid"
    for pid in $pids; do while kill -0 "$pid" 2>/dev/null; do sleep 0.1; done; done
}
