#!/usr/bin/env bash
# Starts the site, src/ under fastcgi-mono-server4 behind nginx on 127.0.0.1, or stops it.
#   serve/site.sh start   builds, makes src/App_Data/NS.sqlite from the schema and the sample data when it is
#                         missing, starts both and waits until the site answers
#   serve/site.sh stop    stops both
# Ports: NS_PORT for nginx (default 8080), NS_FASTCGI_PORT for fastcgi-mono-server4 (default 9000).
set -euo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
port=${NS_PORT:-8080}
fastcgi_port=${NS_FASTCGI_PORT:-9000}
run=$root/.run/$port

stop() {
    for name in nginx fastcgi; do
        if [ -f "$run/$name.pid" ]; then
            kill "$(cat "$run/$name.pid")" 2>/dev/null || true
            rm -f "$run/$name.pid"
        fi
    done
}

case "${1:-}" in
start)
    dotnet build "$root/src/App.vbproj" -nologo -v q
    db=$root/src/App_Data/NS.sqlite
    [ -f "$db" ] || cat "$root/src/App_Data/schema.sql" "$root/stubs/sample.sql" | sqlite3 "$db"
    stop
    mkdir -p "$run"
    fastcgi-mono-server4 /applications=/:"$root/src/" /socket=tcp:127.0.0.1:"$fastcgi_port" > "$run/fastcgi.log" 2>&1 &
    echo $! > "$run/fastcgi.pid"
    sed -e "s|@RUN@|$run|g; s|@PORT@|$port|; s|@WEBROOT@|$root/src|; s|@FASTCGI_PORT@|$fastcgi_port|" \
        "$root/serve/nginx.conf" > "$run/nginx.conf"
    nginx -e "$run/nginx-error.log" -c "$run/nginx.conf"
    for _ in $(seq 60); do
        code=$(curl -s -o /dev/null -w '%{http_code}' "http://127.0.0.1:$port/PrecompiledApp.config" || true)
        if [ "$code" != 000 ] && [ "$code" != 502 ]; then
            echo "The site is at http://127.0.0.1:$port/; sign in with http://127.0.0.1:$port/SignIn.axd?UserCode=U1&UserName=nurse1&UserRealName=mary+jones&Designation=staff+nurse&HoCode=H1"
            exit 0
        fi
        sleep 1
    done
    echo "The site did not answer; see $run" >&2
    exit 1
    ;;
stop)
    stop
    ;;
*)
    echo "usage: serve/site.sh start|stop" >&2
    exit 2
    ;;
esac
