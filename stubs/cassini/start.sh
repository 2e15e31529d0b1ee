#!/bin/sh
# Stand-in for the Cassini web server service's start program: serves the site folder with Mono's
# ASP.NET server (Debian's fastcgi-mono-server4, from the xsp family; xsp4 itself does not start
# under Debian's Mono 6.8) behind nginx on the port, and returns once the port listens.
# Settings (environment): CASSINI_SITE, the folder holding web.config; CASSINI_PORT, the port.
site=${CASSINI_SITE:?set CASSINI_SITE to the folder holding web.config}
port=${CASSINI_PORT:-8088}
run=${TMPDIR:-/tmp}/cassini-$port
mkdir -p "$run"
cat > "$run/nginx.conf" <<CONF
user $(id -un); daemon off; pid $run/nginx.pid; error_log $run/error.log;
events {}
http { access_log off; client_body_temp_path $run; fastcgi_temp_path $run; proxy_temp_path $run; uwsgi_temp_path $run; scgi_temp_path $run;
  server { listen 127.0.0.1:$port; root $site;
    location / { include /etc/nginx/fastcgi_params; fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_param PATH_INFO ""; fastcgi_pass unix:$run/fcgi.sock; } } }
CONF
setsid fastcgi-mono-server4 /applications=/:"$site" /socket=unix:"$run/fcgi.sock" >"$run/fcgi.log" 2>&1 </dev/null &
echo $! > "$run/pids"
for i in $(seq 1 100); do [ -S "$run/fcgi.sock" ] && break; sleep 0.1; done
setsid nginx -c "$run/nginx.conf" >/dev/null 2>&1 </dev/null &
echo $! >> "$run/pids"
for i in $(seq 1 80); do
  ss -ltn "sport = :$port" | grep -q LISTEN && exit 0
  sleep 0.1
done
exit 1
