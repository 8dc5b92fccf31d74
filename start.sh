#!/usr/bin/env bash
# Builds the site and starts it with a stand-in installation of the fax server:
#   ./start.sh          build, lay out the run folder, start everything, stop it all on Ctrl-C
#   ./start.sh detach   the same, but return once the site answers (tests use this)
#   ./start.sh stop     stop what a running start.sh started
set -euo pipefail
cd "$(dirname "$0")"
# The one place ports and the run folder are set; each can be overridden from the environment.
: "${RUN_DIR:=$PWD/run}"
: "${WEB_PORT:=8080}"       # nginx, the address to open
: "${FASTCGI_PORT:=9000}"   # mono-fastcgi-server4 behind nginx
: "${CONFIG_PORT:=8701}"    # the fax server's configuration port (stand-in)
: "${SQL_PORT:=14330}"      # the fax log SQL Server (stand-in)
: "${SMTP_PORT:=2525}"      # the mail server (stand-in)
export RUN_DIR WEB_PORT FASTCGI_PORT CONFIG_PORT SQL_PORT SMTP_PORT
USERS="Administrator:admin faxuser:faxuser"

stop() {
  [ -f "$RUN_DIR/pids" ] || return 0
  while read -r pid; do kill "$pid" 2>/dev/null || true; done < "$RUN_DIR/pids"
  rm -f "$RUN_DIR/pids"
}
if [ "${1:-}" = stop ]; then stop; exit 0; fi
stop

mkdir -p "$RUN_DIR"
RUN_DIR=$(realpath "$RUN_DIR")
INSTALL=$RUN_DIR/install
SITE=$INSTALL/WebAdmin
rm -rf "$INSTALL" "${INSTALL}Support" "$RUN_DIR/registry" "$RUN_DIR/nginx" "$RUN_DIR/mail" "$RUN_DIR/logs"
mkdir -p "$INSTALL/jobs" "$INSTALL/Reports" "$RUN_DIR/nginx/tmp" "$RUN_DIR/mail" "$RUN_DIR/logs"
./build.sh "$SITE" >"$RUN_DIR/logs/build.log" || { cat "$RUN_DIR/logs/build.log"; exit 1; }

# The installation: the template's files with their paths and ports filled in.
cp -r stubs/install/. "$INSTALL/"
for f in "$INSTALL"/*.xml; do
  sed -i "s#@INSTALL@#$INSTALL#g; s#@CONFIG_PORT@#$CONFIG_PORT#g; s#@SQL_PORT@#$SQL_PORT#g; s#@SMTP_PORT@#$SMTP_PORT#g" "$f"
done
cp stubs/hardware/devices.txt "$RUN_DIR/devices.txt"
# The service key, as the installer writes it: ImagePath with backslashes, the service running.
key=$RUN_DIR/registry/LocalMachine/system/currentcontrolset/services/visendofaxservice
mkdir -p "$key"
cat > "$key/values.xml" <<XML
<values>
<value name="ImagePath" type="string">&quot;${INSTALL//\//\\}\\VisendoFaxService.exe&quot;</value>
<value name="DisplayName" type="string">Visendo Fax Service</value>
<value name="Status" type="int">4</value>
</values>
XML

# Sign-in: nginx basic authentication with these users.
: > "$RUN_DIR/nginx/htpasswd"
for u in $USERS; do echo "${u%%:*}:$(openssl passwd -apr1 "${u#*:}")" >> "$RUN_DIR/nginx/htpasswd"; done
cat > "$RUN_DIR/nginx/nginx.conf" <<CONF
$( [ "$(id -u)" = 0 ] && echo "user root;" )
daemon off;
pid $RUN_DIR/nginx/nginx.pid;
error_log $RUN_DIR/logs/nginx-error.log;
events {}
http {
  access_log $RUN_DIR/logs/nginx-access.log;
  client_body_temp_path $RUN_DIR/nginx/tmp/body;
  fastcgi_temp_path $RUN_DIR/nginx/tmp/fastcgi;
  proxy_temp_path $RUN_DIR/nginx/tmp/proxy;
  uwsgi_temp_path $RUN_DIR/nginx/tmp/uwsgi;
  scgi_temp_path $RUN_DIR/nginx/tmp/scgi;
  client_max_body_size 20m;
  server {
    listen 127.0.0.1:$WEB_PORT;
    root $SITE;
    auth_basic "Fax Server";
    auth_basic_user_file $RUN_DIR/nginx/htpasswd;
    location / {
      fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
      include /etc/nginx/fastcgi_params;
      fastcgi_index Default.aspx;
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_param PATH_INFO "";
    }
  }
}
CONF

start() { # name command...
  "${@:2}" >"$RUN_DIR/logs/$1.log" 2>&1 &
  echo $! >> "$RUN_DIR/pids"
}
start config-port python3 stubs/config_port.py "$CONFIG_PORT" "$INSTALL/VisendoFaxServer.xml"
start smtp python3 stubs/smtp_server.py "$SMTP_PORT" "$RUN_DIR/mail"
start sqlserver python3 stubs/sqlserver.py "$SQL_PORT" "$RUN_DIR/faxlog.db" stubs/faxlog.sql
mkdir -p "$RUN_DIR/tmp"
start fastcgi env TMPDIR="$RUN_DIR/tmp" MONO_IOMAP=all MONO_REGISTRY_PATH="$RUN_DIR/registry" FAX_HARDWARE_FILE="$RUN_DIR/devices.txt" \
  fastcgi-mono-server4 /applications=/:"$SITE" /socket=tcp:127.0.0.1:$FASTCGI_PORT
start nginx nginx -c "$RUN_DIR/nginx/nginx.conf" -p "$RUN_DIR/nginx"

url=http://127.0.0.1:$WEB_PORT/
for i in $(seq 1 120); do
  code=$(curl -s -o /dev/null -w '%{http_code}' -u "${USERS%% *}" "${url}Default.aspx" || true)
  case $code in 000|502|504) ;; *) break;; esac
  sleep 1
done
echo "The fax server web administration runs at $url"
echo "Sign in (basic authentication) as:"
for u in $USERS; do echo "  user ${u%%:*}, password ${u#*:}"; done
[ "${1:-}" = detach ] && exit 0
trap 'stop; exit 0' INT TERM
echo "Ctrl-C stops it (or: ./start.sh stop)"
wait
