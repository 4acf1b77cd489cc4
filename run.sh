#!/usr/bin/env bash
# ./run.sh build   builds every part into out/site (the site) and out/sqlserver
# ./run.sh start   builds, then serves the site on 127.0.0.1:$SITE_PORT with its stand-ins
#                  (SQL Server on $SQL_PORT, SMTP sink on $SMTP_PORT) until stopped
# ./run.sh test    builds, starts everything on free ports, runs the tests, stops everything
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
OUT=$ROOT/out
RUN=$OUT/run

build() {
    dotnet build Site.slnx -nologo -v q -clp:ErrorsOnly
    cp -r site/. "$OUT/site/"
    cp 004_part/src/index.aspx "$OUT/site/signup.aspx"
}

free_port() {
    python3 -c 'import socket; s=socket.socket(); s.bind(("127.0.0.1", 0)); print(s.getsockname()[1])'
}

start() {
    mkdir -p "$RUN/tmp" "$OUT/data"
    trap stop EXIT
    trap "exit 130" INT TERM
    SQLSTUB_PORT=$SQL_PORT SQLSTUB_DATA=$OUT/data dotnet "$OUT/sqlserver/SqlServerStandIn.dll" > "$RUN/sqlserver.log" 2>&1 &
    echo $! > "$RUN/pids"
    python3 -u -m smtpd -n -c DebuggingServer "127.0.0.1:$SMTP_PORT" > "$RUN/mail.log" 2>&1 &
    echo $! >> "$RUN/pids"
    sed -i "s/<network host=\"127.0.0.1\" port=\"[0-9]*\"/<network host=\"127.0.0.1\" port=\"$SMTP_PORT\"/" "$OUT/site/web.config"
    fastcgi-mono-server4 /applications=/:"$OUT/site" /socket=tcp:127.0.0.1:$FCGI_PORT > "$RUN/mono.log" 2>&1 &
    echo $! >> "$RUN/pids"
    cat > "$RUN/nginx.conf" <<CONF
daemon off;
pid $RUN/nginx.pid;
error_log $RUN/nginx-error.log;
events { worker_connections 64; }
http {
    access_log off;
    client_body_temp_path $RUN/tmp; proxy_temp_path $RUN/tmp; fastcgi_temp_path $RUN/tmp;
    uwsgi_temp_path $RUN/tmp; scgi_temp_path $RUN/tmp;
    client_max_body_size 20m;
    server {
        listen 127.0.0.1:$SITE_PORT;
        root $OUT/site;
        absolute_redirect off;
        # Mono's own redirect of a folder to its Default.aspx loses the port.
        location = /admin { return 301 /admin/; }
        location = /install { return 301 /install/; }
        location / {
            fastcgi_pass 127.0.0.1:$FCGI_PORT;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
    nginx -c "$RUN/nginx.conf" -p "$RUN" &
    echo $! >> "$RUN/pids"
    for _ in $(seq 1 120); do
        curl -s -o /dev/null "http://127.0.0.1:$SITE_PORT/login.aspx" && break
        sleep 1
    done
    echo "Site on http://127.0.0.1:$SITE_PORT/ (SQL Server stand-in on 127.0.0.1,$SQL_PORT; SMTP sink on 127.0.0.1:$SMTP_PORT)"
}

stop() {
    [ -f "$RUN/pids" ] && kill $(cat "$RUN/pids") 2>/dev/null || true
    rm -f "$RUN/pids"
}

case "${1:-}" in
    build) build ;;
    start)
        SITE_PORT=${SITE_PORT:-8080} SQL_PORT=${SQL_PORT:-14330} SMTP_PORT=${SMTP_PORT:-2525} FCGI_PORT=${FCGI_PORT:-9000}
        build
        start
        wait ;;
    test)
        SITE_PORT=$(free_port) SQL_PORT=$(free_port) SMTP_PORT=$(free_port) FCGI_PORT=$(free_port)
        build
        rm -rf "$OUT/data" "$OUT/site/bin/database.cfg" "$OUT/site/images/gallery"
        start
        dotnet build tests/Tests.vbproj -nologo -v q -clp:ErrorsOnly
        SITE_URL=http://127.0.0.1:$SITE_PORT SQL_SERVER=127.0.0.1,$SQL_PORT MAIL_LOG=$RUN/mail.log SITE_DIR=$OUT/site \
            mono "$OUT/tests/Tests.exe" ;;
    *) echo "usage: $0 build|start|test" >&2; exit 2 ;;
esac
