#!/bin/bash
# Serves a site folder (default src) on http://127.0.0.1:PORT (default 8080): nginx passes every
# request by FastCGI to Mono's ASP.NET host, fastcgi-mono-server4, on PORT+1. Ends both when it ends.
site=$(cd "${1:-src}" && pwd) || exit 1
port=${2:-8080}
tmp=$(mktemp -d)
cat > "$tmp/nginx.conf" <<CONF
daemon off;
pid $tmp/nginx.pid;
error_log $tmp/error.log;
events {}
http {
  access_log off;
  client_body_temp_path $tmp/body;
  fastcgi_temp_path $tmp/fastcgi;
  proxy_temp_path $tmp/proxy;
  scgi_temp_path $tmp/scgi;
  uwsgi_temp_path $tmp/uwsgi;
  server {
    listen 127.0.0.1:$port;
    root $site;
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_pass 127.0.0.1:$((port + 1));
    }
  }
}
CONF
export PATH="$(cd "$(dirname "$0")" && pwd)/stubs:$PATH"
fastcgi-mono-server4 /applications=/:"$site" /socket=tcp:127.0.0.1:$((port + 1)) & host=$!
nginx -c "$tmp/nginx.conf" & web=$!
trap 'kill $host $web 2>/dev/null; wait; rm -rf "$tmp"' EXIT
trap exit INT TERM
echo "Serving $site on http://127.0.0.1:$port/"
wait -n
