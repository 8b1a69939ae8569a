#!/usr/bin/env bash
# Builds the site and the SQL Server stand-in and starts them on 127.0.0.1: the stand-in
# (stubs/SqlServer) runs db/QV_FuerzadeVenta.sql and then any .sql files named on this command
# line, fastcgi-mono-server4 runs the pages and nginx serves them. The processes keep running in
# the background; ./stop.sh stops them by the process ids kept in .run/pids.
set -euo pipefail
cd "$(dirname "$0")"
PORT=${PORT:-8080}
FCGI_PORT=${FCGI_PORT:-9000}
RUN=$PWD/.run
[ ! -s "$RUN/pids" ] || ./stop.sh
mkdir -p "$RUN"

dotnet build src/QvFuerzaVenta.vbproj -nologo -v q "-clp:ErrorsOnly;NoSummary"
dotnet build stubs/SqlServer/SqlServer.vbproj -nologo -v q "-clp:ErrorsOnly;NoSummary" -o "$RUN/SqlServer"

dotnet "$RUN/SqlServer/SqlServer.dll" 14330 db/QV_FuerzadeVenta.sql "$@" > "$RUN/SqlServer.log" 2>&1 &
echo $! >> "$RUN/pids"

fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:$FCGI_PORT \
    > "$RUN/fastcgi.log" 2>&1 &
echo $! >> "$RUN/pids"

cat > "$RUN/nginx.conf" <<CONF
pid $RUN/nginx.pid;
error_log $RUN/nginx.log;
events {}
http {
    access_log off;
    client_body_temp_path $RUN;
    fastcgi_temp_path $RUN;
    server {
        listen 127.0.0.1:$PORT;
        root $PWD/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_pass 127.0.0.1:$FCGI_PORT;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO \$fastcgi_script_name;
        }
    }
}
CONF
nginx -c "$RUN/nginx.conf" -p "$RUN" -g 'daemon off;' > "$RUN/nginx.log" 2>&1 &
echo $! >> "$RUN/pids"

for i in $(seq 1 60); do
    grep -q "stand-in on" "$RUN/SqlServer.log" && curl -s -o /dev/null "http://127.0.0.1:$PORT/" && break
    sleep 1
done
grep -q "stand-in on" "$RUN/SqlServer.log" || { cat "$RUN/SqlServer.log"; exit 1; }
echo "QvFuerzaVenta runs on http://127.0.0.1:$PORT/ (stop it with ./stop.sh):"
for page in src/*.aspx; do
    echo "  http://127.0.0.1:$PORT/$(basename "$page")"
done
