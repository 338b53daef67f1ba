#!/usr/bin/env bash
# Starts the built site (./build.sh) on 127.0.0.1: nginx on PORT (default 8080) in front of
# mono-fastcgi-server4 on FCGI_PORT (default PORT+1); SITE_DIR is the site (default site/).
# "./start.sh stop" (with the same PORT) stops both.
set -euo pipefail
cd "$(dirname "$0")"
RUN="$PWD/.run/${PORT:-8080}"
stop() {
  for p in nginx fastcgi; do
    [ -f "$RUN/$p.pid" ] && kill "$(cat "$RUN/$p.pid")" 2>/dev/null || true
    rm -f "$RUN/$p.pid"
  done
}
if [ "${1:-}" = stop ]; then stop; exit 0; fi
PORT=${PORT:-8080}
FCGI_PORT=${FCGI_PORT:-$((PORT + 1))}
SITE="$(realpath "${SITE_DIR:-site}")"
mkdir -p "$RUN/tmp"
stop
cat > "$RUN/nginx.conf" <<CONF
pid $RUN/nginx.pid;
error_log $RUN/nginx.log;
events {}
http {
  access_log off;
  charset utf-8;          # Mono labels pages text/html with no charset
  charset_types "";       # text/html alone (always in the list): uploaded files keep theirs
  client_body_temp_path $RUN/tmp;
  fastcgi_temp_path $RUN/tmp;
  proxy_temp_path $RUN/tmp;
  uwsgi_temp_path $RUN/tmp;
  scgi_temp_path $RUN/tmp;
  server {
    listen 127.0.0.1:$PORT;
    root $SITE;
    client_max_body_size 20m;
    error_page 413 /NeatUpload/Error413.aspx;
    location = / { return 302 /Default.aspx; }
    location = /NeatUpload/Error413.aspx {
      fastcgi_pass 127.0.0.1:$FCGI_PORT;
      include /etc/nginx/fastcgi_params;
      fastcgi_pass_request_body off;
      fastcgi_param CONTENT_LENGTH "";
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
    }
    location / {
      fastcgi_pass 127.0.0.1:$FCGI_PORT;
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
    }
  }
}
CONF
# No restart when a page rewrites web.config (it aborted the writing request): the site's
# ConfigSyncModule brings the new settings in instead (stubs/ConfigSync.vb).
PATH="$PWD/stubs:$PATH" ROSLYN_DIR="$(cat "$SITE/bin/roslyn.path")/tools/Roslyn472" MONO_IOMAP=all MONO_MANAGED_WATCHER=disabled \
  setsid fastcgi-mono-server4 /applications=/:"$SITE" /socket=tcp:127.0.0.1:"$FCGI_PORT" \
  > "$RUN/fastcgi.log" 2>&1 < /dev/null &
echo $! > "$RUN/fastcgi.pid"
nginx -c "$RUN/nginx.conf" -p "$RUN"
echo "http://127.0.0.1:$PORT/"
