#!/usr/bin/env bash
# Builds what is not built, assembles the site in out/site, starts the SQL Server stand-in,
# fastcgi-mono-server4 and nginx on 127.0.0.1, and prints the address of login.aspx.
# "./start.sh stop" stops them. Settings (environment): SITE_PORT (8080), FCGI_PORT (9000),
# SQL_PORT (the port in site/web.config), DB_FILE (out/school.db), OUT (out).
set -euo pipefail
root=$(cd "$(dirname "$0")" && pwd)
OUT=${OUT:-$root/out}
SITE_PORT=${SITE_PORT:-8080}
FCGI_PORT=${FCGI_PORT:-9000}
DB_FILE=${DB_FILE:-$OUT/school.db}
run=$OUT/run
site=$OUT/site

for pidfile in "$run"/*.pid; do
    [ -f "$pidfile" ] && kill "$(cat "$pidfile")" 2>/dev/null || true
    rm -f "$pidfile"
done
[ "${1:-}" = stop ] && exit 0

for proj in 002_part/src/App.vbproj 003_part/src/App.vbproj stubs/SqlServer/SqlServer.vbproj; do
    dotnet build -nologo -v q "$root/$proj" >/dev/null
done

mkdir -p "$run" "$site/bin" "$site/images"
cp "$root"/002_part/src/*.aspx "$root"/002_part/src/*.master "$root"/003_part/src/*.aspx "$site/"
cp "$root"/site/images/* "$site/images/"
cp "$root"/002_part/src/bin/Debug/net48/*.dll "$site/bin/"
cp "$root"/003_part/src/bin/Debug/net48/*.dll "$site/bin/"
SQL_PORT=${SQL_PORT:-$(sed -n 's/.*Data Source=127\.0\.0\.1,\([0-9]*\).*/\1/p' "$root/site/web.config")}
sed "s/Data Source=127\.0\.0\.1,[0-9]*/Data Source=127.0.0.1,$SQL_PORT/" "$root/site/web.config" > "$site/web.config"

wait_port() {
    for _ in $(seq 1 300); do
        (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null && return 0
        sleep 0.1
    done
    echo "nothing answers on port $1" >&2; return 1
}

nohup dotnet "$root/stubs/SqlServer/bin/SqlServer.dll" 127.0.0.1 "$SQL_PORT" "$DB_FILE" "$root/001_part/sql/schema.sql" \
    > "$run/sqlserver.log" 2>&1 &
echo $! > "$run/sqlserver.pid"
wait_port "$SQL_PORT"

nohup fastcgi-mono-server4 /applications=/:"$site" /socket=tcp:127.0.0.1:"$FCGI_PORT" \
    > "$run/fastcgi.log" 2>&1 &
echo $! > "$run/fastcgi.pid"
wait_port "$FCGI_PORT"

cat > "$run/nginx.conf" <<CONF
daemon off;
pid $run/nginx.pid.unused;
error_log $run/nginx-error.log;
events {}
http {
    access_log off;
    client_body_temp_path $run/tmp-body;
    fastcgi_temp_path $run/tmp-fastcgi;
    proxy_temp_path $run/tmp-proxy;
    uwsgi_temp_path $run/tmp-uwsgi;
    scgi_temp_path $run/tmp-scgi;
    server {
        listen 127.0.0.1:$SITE_PORT;
        location = / { return 302 /login.aspx; }
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME $site\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass 127.0.0.1:$FCGI_PORT;
        }
    }
}
CONF
nohup nginx -c "$run/nginx.conf" > "$run/nginx.log" 2>&1 &
echo $! > "$run/nginx.pid"
wait_port "$SITE_PORT"

echo "http://127.0.0.1:$SITE_PORT/login.aspx"
