#!/usr/bin/env bash
# Builds if needed and starts the attachment page with all it needs, each on a loopback port:
# PostgreSQL (data in .run/pgdata, schema loaded), the FTP stand-in, fastcgi-mono-server4 and nginx.
# Prints the page's URL for a sample patient. `bash stop.sh` stops what it started.
set -euo pipefail
top=$(cd "$(dirname "$0")" && pwd)
run=$top/.run
PG_PORT=55432 FTP_PORT=2121 FCGI_PORT=9088 WEB_PORT=8088
pgbin=$(ls -d /usr/lib/postgresql/*/bin | tail -n 1)
as_pg=()
[ "$(id -u)" = 0 ] && as_pg=(runuser -u postgres --)
mkdir -p "$run" "$run/ftp/PatientDocs" "$run/ftp/DischargeSummaryFiles" "$run/ftp/OwnStore/PatientDocs" "$top/src/Documents/Temp"

dotnet build "$top/src/App.vbproj" -nologo -v q -clp:NoSummary
dotnet build "$top/stubs/SignIn/SignIn.vbproj" -nologo -v q -clp:NoSummary

if [ ! -d "$run/pgdata" ]; then
  mkdir -p "$run/pgdata"
  if [ ${#as_pg[@]} -gt 0 ]; then
    # The postgres user must reach its data folder: where it can't reach the work tree (under /root, say),
    # the folder is made in /tmp and linked from .run
    runuser -u postgres -- test -x "$run" || { rmdir "$run/pgdata"; ln -s "$(mktemp -d /tmp/pgdata.XXXXXX)" "$run/pgdata"; }
    chown postgres "$(readlink -f "$run/pgdata")"
  fi
  "${as_pg[@]}" "$pgbin/initdb" -D "$(readlink -f "$run/pgdata")" -U postgres --auth=trust >"$run/initdb.log"
  fresh=1
fi
pgdata=$(readlink -f "$run/pgdata")
"${as_pg[@]}" "$pgbin/pg_ctl" -D "$pgdata" -l "$pgdata/server.log" -w \
  -o "-p $PG_PORT -k /tmp -c listen_addresses=localhost" start >/dev/null
psql=(psql -q -v ON_ERROR_STOP=1 -h localhost -p "$PG_PORT")
if [ -n "${fresh:-}" ]; then
  "${psql[@]}" -U postgres -c "CREATE ROLE cas LOGIN" -c "CREATE DATABASE cas OWNER cas"
  "${psql[@]}" -U cas -d cas -f "$top/src/App_Data/Schema.sql"
fi
# The page reaches the FTP store named in the settings: point it at the stand-in
"${psql[@]}" -U cas -d cas -c "UPDATE HOSPITAL_SETTINGS SET HSC_FTPIMAGEPATH = 'ftp://127.0.0.1:$FTP_PORT'" \
  -c "UPDATE SCANNED_FILEPATH SET SFC_FTPPATH = 'ftp://127.0.0.1:$FTP_PORT/OwnStore' WHERE SFN_PATHID = 1"

nohup /usr/bin/python3 "$top/stubs/ftpserver.py" "$run/ftp" "$FTP_PORT" ftpuser ftppass >"$run/ftp.log" 2>&1 &
echo $! >"$run/ftp.pid"

MONO_IOMAP=all nohup fastcgi-mono-server4 /applications=/:"$top/src" /socket=tcp:127.0.0.1:$FCGI_PORT \
  /logfile="$run/fastcgi.log" /loglevels=Standard >"$run/fastcgi.out" 2>&1 &
echo $! >"$run/fastcgi.pid"

cat >"$run/nginx.conf" <<CONF
$([ "$(id -u)" = 0 ] && echo "user root;")
worker_processes 1;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
    access_log off;
    client_max_body_size 20m;
    client_body_temp_path $run/nginx-body;
    fastcgi_temp_path $run/nginx-fastcgi;
    proxy_temp_path $run/nginx-proxy;
    uwsgi_temp_path $run/nginx-uwsgi;
    scgi_temp_path $run/nginx-scgi;
    server {
        listen 127.0.0.1:$WEB_PORT;
        root $top/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$FCGI_PORT;
        }
    }
}
CONF
nginx -c "$run/nginx.conf" -e "$run/nginx-error.log"

for _ in $(seq 60); do
  curl -s -o /dev/null "http://localhost:$WEB_PORT/Login.aspx" && break
  sleep 1
done
echo "http://localhost:$WEB_PORT/EMR/PatientFileAttachment.aspx?PT_NO=PT0001"
