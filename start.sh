#!/usr/bin/env bash
# Builds the site and starts PostgreSQL (role, database, schema, sample), the FastCGI server and nginx on 127.0.0.1.
# Settings: HTTP_PORT (8080) and FASTCGI_PORT (9000). The database is the one of the connection string in src/web.config.
set -euo pipefail
cd "$(dirname "$0")"
HTTP_PORT=${HTTP_PORT:-8080}
FASTCGI_PORT=${FASTCGI_PORT:-9000}
root=$PWD/src
run=/tmp/dialysis-site
mkdir -p "$run"

# Browser packages, copied to the paths the page links.
npm install --no-audit --no-fund --loglevel=error
mkdir -p src/Scripts/jquery-ui src/Sysatro.Script src/BlockNavigation
cp node_modules/jquery/dist/jquery.min.js src/Scripts/
cp -r node_modules/jquery-ui-dist/jquery-ui.min.js node_modules/jquery-ui-dist/jquery-ui.min.css node_modules/jquery-ui-dist/images src/Scripts/jquery-ui/
cp node_modules/devbridge-autocomplete/dist/jquery.autocomplete.js src/Sysatro.Script/
cp node_modules/block-ui/jquery.blockUI.js node_modules/jquery-mousewheel/jquery.mousewheel.min.js src/BlockNavigation/

dotnet build src/App.vbproj -nologo -v q

# PostgreSQL: the cluster, the role and database of src/web.config, the schema and the sample visit.
pg_ctlcluster 15 main start 2>/dev/null || true
as_postgres() { su postgres -c "$*"; }
as_postgres "psql -tAc \"SELECT 1 FROM pg_roles WHERE rolname = 'dialysis'\"" | grep -q 1 ||
    as_postgres "psql -c \"CREATE ROLE dialysis LOGIN PASSWORD 'dialysis'\""
as_postgres "psql -tAc \"SELECT 1 FROM pg_database WHERE datname = 'dialysis'\"" | grep -q 1 ||
    as_postgres "createdb -O dialysis dialysis"
export PGPASSWORD=dialysis
psql -h 127.0.0.1 -U dialysis -d dialysis -q -v ON_ERROR_STOP=1 -f src/Database/schema.sql -f stubs/sample.sql

# The FastCGI server (web.config is read at its start) and nginx in front of it.
[ -f "$run/mono.pid" ] && kill "$(cat "$run/mono.pid")" 2>/dev/null && sleep 1 || true
nohup fastcgi-mono-server4 /applications=/:"$root" /socket=tcp:127.0.0.1:$FASTCGI_PORT > "$run/mono.log" 2>&1 &
echo $! > "$run/mono.pid"
cat > "$run/nginx.conf" <<CONF
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
    access_log $run/nginx-access.log;
    client_body_temp_path $run; fastcgi_temp_path $run; proxy_temp_path $run; uwsgi_temp_path $run; scgi_temp_path $run;
    server {
        listen 127.0.0.1:$HTTP_PORT;
        root $root;
        location / {
            fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
[ -f "$run/nginx.pid" ] && kill "$(cat "$run/nginx.pid")" 2>/dev/null && sleep 1 || true
nginx -c "$run/nginx.conf"

for i in $(seq 60); do
    curl -s -o /dev/null "http://127.0.0.1:$HTTP_PORT/SignIn.aspx" && break
    sleep 1
done
echo "Site: http://127.0.0.1:$HTTP_PORT/SignIn.aspx?UserCode=DR001&HoCode=H01&ReturnUrl=/Dialysis/DialysisRequest.aspx%3FPt_No%3DP0001%26DoCode%3DDR001%26visitno%3DV0001%26visitdate%3D15/12/2026%26OPIP%3DOP%26Module%3DDD"
