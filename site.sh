#!/bin/sh
# Serves the site on http://127.0.0.1:8080: starts PostgreSQL, creates the database and applies the schema
# where they are missing, builds, and runs fastcgi-mono-server4 behind nginx.
#   ./site.sh        serves until stopped (Ctrl-C)
#   ./site.sh test   serves, runs the tests, stops
set -e
cd "$(dirname "$0")"
root=$(pwd)/src
pg_ctlcluster 15 main start 2>/dev/null || pg_ctlcluster 15 main status >/dev/null
psql_admin() { su postgres -c "psql -qtAc \"$1\""; }
[ "$(psql_admin "SELECT 1 FROM pg_roles WHERE rolname = 'dpsettings'")" = 1 ] || psql_admin "CREATE ROLE dpsettings LOGIN PASSWORD 'dpsettings'"
[ "$(psql_admin "SELECT 1 FROM pg_database WHERE datname = 'dpsettings'")" = 1 ] || psql_admin "CREATE DATABASE dpsettings OWNER dpsettings"
PGPASSWORD=dpsettings psql -q -h 127.0.0.1 -U dpsettings dpsettings -f src/App_Data/schema.sql
dotnet build -v q -nologo src/App.vbproj
dotnet build -v q -nologo stubs/SignIn.vbproj

run=$(mktemp -d)
cat > "$run/nginx.conf" <<CONF
daemon off;
pid $run/nginx.pid;
error_log $run/error.log;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:8080;
        root $root;
        # The page links both ../css/ and ../CSS/: one folder serves both.
        rewrite ^/CSS/(.*)\$ /css/\$1;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass 127.0.0.1:9071;
        }
    }
}
CONF
fastcgi-mono-server4 /applications=/:"$root"/ /socket=tcp:127.0.0.1:9071 > "$run/mono.log" 2>&1 &
mono=$!
nginx -c "$run/nginx.conf" &
nginx=$!
trap 'kill $nginx $mono 2>/dev/null; rm -rf "$run"' EXIT
trap 'exit 130' INT TERM
for i in $(seq 60); do curl -sf -o /dev/null http://127.0.0.1:8080/SignIn.axd && break; sleep 1; done
echo "Sign in: http://127.0.0.1:8080/SignIn.axd?ReturnUrl=/EMR/DiabeticPassportSettings.aspx"
if [ "$1" = test ]; then
    dotnet test tests/Tests.vbproj
else
    wait $mono
fi
