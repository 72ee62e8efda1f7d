#!/usr/bin/env bash
# bash app.sh start | stop | test
set -e
root=$(cd "$(dirname "$0")" && pwd)
run=$root/.run
# settings: the site's address, the FastCGI port behind it, the database
HTTP_PORT=${HTTP_PORT:-8080}
FASTCGI_PORT=${FASTCGI_PORT:-9000}
DB_NAME=cas DB_USER=cas DB_PASSWORD=cas

install() {
    local missing=()
    for p in mono-fastcgi-server4 nginx postgresql libjs-jquery; do
        dpkg -s "$p" >/dev/null 2>&1 || missing+=("$p")
    done
    if [ ${#missing[@]} -gt 0 ]; then
        apt-get update
        DEBIAN_FRONTEND=noninteractive apt-get install -y "${missing[@]}"
    fi
}

start_db() {
    local cluster
    cluster=$(pg_lsclusters -h | awk 'NR==1 {print $1" "$2}')
    pg_ctlcluster $cluster start 2>/dev/null || true
    until su postgres -c "psql -qAtc 'select 1'" >/dev/null 2>&1; do sleep 1; done
    su postgres -c "psql -qAtc \"select 1 from pg_roles where rolname='$DB_USER'\"" | grep -q 1 ||
        su postgres -c "psql -qc \"create role $DB_USER login password '$DB_PASSWORD'\""
    su postgres -c "psql -qAtc \"select 1 from pg_database where datname='$DB_NAME'\"" | grep -q 1 ||
        su postgres -c "createdb -O $DB_USER $DB_NAME"
    PGPASSWORD=$DB_PASSWORD PGOPTIONS="-c client_min_messages=warning" psql -q -h 127.0.0.1 -U $DB_USER -d $DB_NAME -v ON_ERROR_STOP=1 -f "$root/src/Database/Schema.sql"
}

start() {
    install
    dotnet build "$root/src/App.vbproj" -nologo -v q
    start_db
    mkdir -p "$run"
    stop_site
    PATH=$root/stubs:$PATH MONO_IOMAP=all nohup fastcgi-mono-server4 /applications=/:"$root/src" \
        /socket=tcp:127.0.0.1:$FASTCGI_PORT >"$run/fastcgi.log" 2>&1 &
    echo $! >"$run/fastcgi.pid"
    cat >"$run/nginx.conf" <<EOF
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:$HTTP_PORT;
        root $root/src;
        location /javascript/jquery/ { alias /usr/share/javascript/jquery/; }
        location / {
            fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
            include /etc/nginx/fastcgi_params;
            fastcgi_split_path_info ^(.+\.aspx)(/.*)\$;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO \$fastcgi_path_info;
        }
    }
}
EOF
    nginx -c "$run/nginx.conf"
    local url=http://127.0.0.1:$HTTP_PORT/IP_Package_Selection.aspx
    for i in $(seq 120); do
        curl -sf -o /dev/null "$url" && break
        sleep 2
    done
    curl -sf -o /dev/null "$url" || { echo "the page did not answer; see $run/fastcgi.log" >&2; exit 1; }
    echo "$url"
}

stop_site() {
    [ -f "$run/nginx.pid" ] && nginx -c "$run/nginx.conf" -s stop 2>/dev/null || true
    [ -f "$run/fastcgi.pid" ] && kill "$(cat "$run/fastcgi.pid")" 2>/dev/null || true
    rm -f "$run/fastcgi.pid"
}

stop() {
    stop_site
    pg_ctlcluster $(pg_lsclusters -h | awk 'NR==1 {print $1" "$2}') stop 2>/dev/null || true
}

case "$1" in
    start) start ;;
    stop) stop ;;
    test)
        start
        status=0
        dotnet test "$root/tests" || status=$?
        stop
        exit $status ;;
    *) echo "usage: bash app.sh start|stop|test" >&2; exit 2 ;;
esac
