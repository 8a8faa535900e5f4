#!/bin/sh
# Serves src/ on http://127.0.0.1:$PORT (default 8080): nginx in front of Mono's FastCGI server on $PORT+1.
PORT=${PORT:-8080}; d=$(mktemp -d); src=$(cd "$(dirname "$0")/src" && pwd)
cat > "$d/nginx.conf" <<END
daemon off; pid $d/pid; events {}
http { client_body_temp_path $d; fastcgi_temp_path $d; access_log off;
 server { listen 127.0.0.1:$PORT; root $src; location / { include /etc/nginx/fastcgi_params;
  fastcgi_param PATH_INFO ""; fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
  fastcgi_pass 127.0.0.1:$((PORT+1)); } } }
END
fastcgi-mono-server4 /applications=/:"$src" /socket=tcp:127.0.0.1:$((PORT+1)) &
exec /usr/sbin/nginx -e stderr -c "$d/nginx.conf"
