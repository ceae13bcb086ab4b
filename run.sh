#!/usr/bin/env bash
# Starts the Vitals page on this machine: PostgreSQL, then fastcgi-mono-server4 behind nginx on
# 127.0.0.1:$PORT (8080 unless set). Installs what is missing, creates and seeds the database when it
# is absent (--fresh: drops it first), builds, and serves until stopped (Ctrl+C, or a TERM to this
# script); then it stops, by their PIDs, what it started.
set -euo pipefail
cd "$(dirname "$0")"
PORT=${PORT:-8080}
root=$PWD
run=$root/.run
mkdir -p "$run"

need=()
command -v mono >/dev/null || need+=(mono-complete)
command -v fastcgi-mono-server4 >/dev/null || need+=(mono-fastcgi-server4)
command -v nginx >/dev/null || need+=(nginx-light)
command -v pg_ctlcluster >/dev/null || need+=(postgresql)
command -v npm >/dev/null || need+=(npm)
if [ ${#need[@]} -gt 0 ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
fi
[ -d src/Scripts/node_modules ] || npm ci --prefix src/Scripts --no-audit --no-fund

pids=()
stop() {
    for ((i = ${#pids[@]} - 1; i >= 0; i--)); do
        kill "${pids[i]}" 2>/dev/null || continue
        while kill -0 "${pids[i]}" 2>/dev/null; do sleep 0.2; done
    done
}
trap stop EXIT
trap 'exit 143' TERM INT

read -r pgver pgcluster pgstatus < <(pg_lsclusters -h | awk '{print $1, $2, $4; exit}')
if [ "$pgstatus" != online ]; then
    pg_ctlcluster "$pgver" "$pgcluster" start
    pids+=("$(head -1 "$(pg_lsclusters -h | awk '{print $6; exit}')/postmaster.pid")")
fi
sql() { runuser -u postgres -- psql -qtAc "$1"; }
[ "$(sql "SELECT 1 FROM pg_roles WHERE rolname = 'vitals'")" = 1 ] || sql "CREATE ROLE vitals LOGIN PASSWORD 'vitals'"
[ "${1:-}" != --fresh ] || sql "DROP DATABASE IF EXISTS vitals WITH (FORCE)"
if [ "$(sql "SELECT 1 FROM pg_database WHERE datname = 'vitals'")" != 1 ]; then
    sql "CREATE DATABASE vitals OWNER vitals"
    PGPASSWORD=vitals psql -q -h localhost -U vitals -d vitals -v ON_ERROR_STOP=1 -f src/App_Data/Vitals.sql
fi

dotnet build src/App.vbproj -nologo -v q

rm -f "$run/fcgi.sock"
fastcgi-mono-server4 /applications=/:"$root/src" /socket=unix /filename="$run/fcgi.sock" >"$run/mono.log" 2>&1 &
pids+=($!)
cat >"$run/nginx.conf" <<CONF
user root;
worker_processes 1;
pid $run/nginx.pid;
error_log $run/nginx.log;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:$PORT;
        root $root/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass unix:$run/fcgi.sock;
        }
    }
}
CONF
nginx -c "$run/nginx.conf" -g 'daemon off;' &
pids+=($!)
echo "Serving http://127.0.0.1:$PORT/NS/Vitals.aspx?IpNo=IP0001&DoCode=D001"
wait -n
