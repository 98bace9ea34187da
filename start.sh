#!/bin/bash
# Builds and serves the page: PostgreSQL with the schema and seed, fastcgi-mono-server4 for src/, and nginx
# in front of it on 127.0.0.1:$PORT. Runs until stopped. RESET_DB=1 reloads the schema and seed first.
set -e
cd "$(dirname "$0")"
PORT=${PORT:-8080}
FASTCGI_PORT=${FASTCGI_PORT:-9000}
RUN=$PWD/.run
mkdir -p "$RUN"

dotnet build src/App.vbproj -nologo -v q

read -r version cluster _ < <(pg_lsclusters -h)
pg_ctlcluster "$version" "$cluster" start > /dev/null 2>&1 || true
su postgres -c "psql -tAc \"SELECT 1 FROM pg_roles WHERE rolname = 'cas'\"" | grep -q 1 ||
    su postgres -c "psql -qc \"CREATE ROLE cas LOGIN PASSWORD 'cas'\""
if [ "$RESET_DB" = 1 ]; then su postgres -c "dropdb --if-exists --force cas"; fi
su postgres -c "psql -tAc \"SELECT 1 FROM pg_database WHERE datname = 'cas'\"" | grep -q 1 ||
    su postgres -c "createdb -O cas cas"
export PGPASSWORD=cas
psql -h 127.0.0.1 -U cas -d cas -tAc "SELECT to_regclass('usergroup')" | grep -q usergroup ||
    psql -h 127.0.0.1 -U cas -d cas -q -v ON_ERROR_STOP=1 -f db/schema.sql

cat > "$RUN/nginx.conf" <<CONF
daemon off;
pid $RUN/nginx.pid;
error_log $RUN/nginx-error.log;
events {}
http {
    access_log off;
    client_body_temp_path $RUN/body;
    fastcgi_temp_path $RUN/fastcgi;
    include /etc/nginx/mime.types;
    server {
        listen 127.0.0.1:$PORT;
        root $PWD/src;
        location /javascript/ { alias /usr/share/javascript/; }
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_max_temp_file_size 0;
            fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
        }
    }
}
CONF
trap 'kill $(jobs -p) 2>/dev/null' EXIT INT TERM
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:$FASTCGI_PORT &
nginx -p "$RUN" -c "$RUN/nginx.conf" &
echo "Sign in: http://127.0.0.1:$PORT/SignIn.aspx?ReturnUrl=/Laundry/UserGroupwiseDashboardSettings.aspx"
wait
