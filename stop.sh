#!/usr/bin/env bash
# Stops what start.sh started.
top=$(cd "$(dirname "$0")" && pwd)
run=$top/.run
[ -f "$run/nginx.pid" ] && nginx -c "$run/nginx.conf" -e "$run/nginx-error.log" -s stop 2>/dev/null
for p in fastcgi ftp; do
  [ -f "$run/$p.pid" ] && kill "$(cat "$run/$p.pid")" 2>/dev/null
  rm -f "$run/$p.pid"
done
if [ -f "$run/pgdata/postmaster.pid" ]; then
  as_pg=()
  [ "$(id -u)" = 0 ] && as_pg=(runuser -u postgres --)
  "${as_pg[@]}" "$(ls -d /usr/lib/postgresql/*/bin | tail -n 1)/pg_ctl" -D "$(readlink -f "$run/pgdata")" -m fast -w stop >/dev/null
fi
exit 0
