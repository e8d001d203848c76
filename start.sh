#!/usr/bin/env bash
# Builds the site and serves it on http://127.0.0.1:8080/ (open login.aspx) until stopped, with the
# SQL Server stand-in (stubs/SqlServer) on 127.0.0.1:14330 holding the schema and the rows of the .sql
# files named as arguments (stubs/SqlServer/ejemplo.sql where none is named).
set -e
cd "$(dirname "$0")"
run=$PWD/.run
mkdir -p "$run" /var/tmp/adjuntos_hoteles
dotnet build -v q -nologo src/QvHoteles.vbproj
dotnet build -v q -nologo -o "$run/sql" stubs/SqlServer/SqlServer.vbproj
trap 'kill $(jobs -p) 2>/dev/null; wait' EXIT
trap exit INT TERM
dotnet "$run/sql/SqlServer.dll" 14330 src/App_Data/Hoteles.sql "${@:-stubs/SqlServer/ejemplo.sql}" &
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9123 &
cat > "$run/nginx.conf" <<CONF
daemon off;
pid $run/nginx.pid;
error_log $run/nginx.log;
events {}
http {
  access_log off;
  client_body_temp_path $run/body; proxy_temp_path $run/proxy; fastcgi_temp_path $run/fastcgi;
  uwsgi_temp_path $run/uwsgi; scgi_temp_path $run/scgi;
  server {
    listen 127.0.0.1:8080;
    root $PWD/src;
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_pass 127.0.0.1:9123;
    }
  }
}
CONF
nginx -c "$run/nginx.conf" &
echo "Serving http://127.0.0.1:8080/login.aspx"
wait
