#!/bin/bash
# Builds the feedback page, prepares its PostgreSQL database and serves the site on http://127.0.0.1:8080
# (Mono's FastCGI server behind nginx).
#   ./run.sh start   build, start the database and the site, print an address to open
#   ./run.sh stop    stop the site
#   ./run.sh test    start, run the tests in tests/, stop what it started
set -e
cd "$(dirname "$0")"
ROOT=$PWD
RUN=/tmp/patientfeedback-site

build() {
    dotnet build src -nologo -v q
    (cd src && npm install --no-audit --no-fund --silent)
    rm -rf src/jqueryui && mkdir -p src/jqueryui/css src/jqueryui/js
    cp -r src/node_modules/jquery-ui/themes/cupertino src/jqueryui/css/
    cp src/jqueryui/css/cupertino/jquery-ui.css src/jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css
    # the package's first line is require('jquery'), meant for bundlers; the browser gets the rest
    tail -n +2 src/node_modules/jquery-ui/jquery-ui.js > src/jqueryui/js/jquery-ui.js
}

database() {
    local version
    version=$(pg_lsclusters -h | awk 'NR == 1 { print $1 }')
    pg_lsclusters -h | grep -q online || pg_ctlcluster "$version" main start
    if ! su postgres -c "psql -tAc \"SELECT 1 FROM pg_roles WHERE rolname = 'patientfeedback'\"" | grep -q 1; then
        su postgres -c "psql -qc \"CREATE ROLE patientfeedback LOGIN PASSWORD 'patientfeedback'\""
    fi
    if ! su postgres -c "psql -tAc \"SELECT 1 FROM pg_database WHERE datname = 'patientfeedback'\"" | grep -q 1; then
        su postgres -c "createdb -O patientfeedback patientfeedback"
        PGPASSWORD=patientfeedback psql -h 127.0.0.1 -U patientfeedback -d patientfeedback -q -v ON_ERROR_STOP=1 \
            -f src/App_Data/schema.sql -f src/App_Data/sample.sql
    fi
}

start() {
    build
    database
    stop
    mkdir -p "$RUN"
    cat > "$RUN/nginx.conf" <<CONF
pid $RUN/nginx.pid;
error_log $RUN/nginx.log;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:8080;
        root $ROOT/src;
        location / {
            fastcgi_pass 127.0.0.1:9000;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
    PATH="$ROOT/src/stubs:$PATH" nohup fastcgi-mono-server4 /applications=/:"$ROOT/src/" /socket=tcp:127.0.0.1:9000 \
        > "$RUN/mono.log" 2>&1 &
    echo $! > "$RUN/mono.pid"
    nginx -c "$RUN/nginx.conf"
    for _ in $(seq 120); do
        curl -sf -o /dev/null "http://127.0.0.1:8080/stubs/Login.aspx" && break
        sleep 1
    done
}

stop() {
    [ -f "$RUN/nginx.pid" ] && nginx -c "$RUN/nginx.conf" -s stop 2>/dev/null || true
    [ -f "$RUN/mono.pid" ] && kill "$(cat "$RUN/mono.pid")" 2>/dev/null || true
    rm -f "$RUN/mono.pid"
}

case "$1" in
    start)
        start
        echo "Open http://127.0.0.1:8080/stubs/Login.aspx?UserCode=ADMIN&HoCode=1&pt_no=P0001&ipNo=IP0001&formSlNo=1&fbSlNo=1&fbDate=16/12/2026"
        echo "  (in-patient; out-patient: ...?UserCode=ADMIN&HoCode=1&pt_no=P0002&ipNo=0&formSlNo=1&fbSlNo=2&fbDate=16/12/2026)" ;;
    stop) stop ;;
    test)
        start
        trap stop EXIT
        dotnet test tests -nologo ;;
    *) echo "usage: $0 start|stop|test" >&2; exit 2 ;;
esac
