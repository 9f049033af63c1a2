#!/usr/bin/env bash
# Builds and serves the Store Requisition site: bash site.sh build | start | stop | test
# The site is served by fastcgi-mono-server4 behind nginx on 127.0.0.1:$PORT (default 8080); the FastCGI
# server listens on 127.0.0.1:$FCGI_PORT (default 9000).
set -euo pipefail
cd "$(dirname "$0")"
PORT=${PORT:-8080}
FCGI_PORT=${FCGI_PORT:-9000}
OUT=$PWD/build
SITE=$OUT/site

build() {
  dotnet build src/App.vbproj -c Release -o "$OUT/app" -nologo -v q -clp:ErrorsOnly
  npm install --prefix "$OUT/npm" --no-save --no-audit --no-fund jquery@1.9.1 jquery-ui@1.10.4 jquery-ui-themes@1.12.0 >/dev/null
  rm -rf "$SITE" && cp -r src/Site "$SITE"
  cp "$OUT/app/App.dll" "$SITE/bin/"
  mkdir -p "$SITE/jqueryui/js" "$SITE/jqueryui/css"
  cp "$OUT/npm/node_modules/jquery/jquery.js" "$SITE/jqueryui/js/jquery-1.9.1.js"
  # the package's build opens with a CommonJS require of jQuery, which a browser has not got
  sed "1s/^var jQuery = require('jquery');$//" "$OUT/npm/node_modules/jquery-ui/jquery-ui.js" > "$SITE/jqueryui/js/jquery-ui-1.10.4.js"
  cp -r "$OUT/npm/node_modules/jquery-ui-themes/themes/cupertino" "$SITE/jqueryui/css/"
  cp "$SITE/jqueryui/css/cupertino/jquery-ui.css" "$SITE/jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
}

start() {
  mkdir -p "$OUT/nginx"
  cat > "$OUT/nginx/nginx.conf" <<CONF
daemon on;
pid $OUT/nginx/nginx.pid;
error_log $OUT/nginx/error.log;
events {}
http {
  access_log off;
  client_body_temp_path $OUT/nginx/body;
  fastcgi_temp_path $OUT/nginx/fastcgi;
  server {
    listen 127.0.0.1:$PORT;
    root $SITE;
    location / {
      fastcgi_pass 127.0.0.1:$FCGI_PORT;
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
    }
  }
}
CONF
  fastcgi-mono-server4 /applications=/:"$SITE"/ /socket=tcp:127.0.0.1:"$FCGI_PORT" > "$OUT/fastcgi.log" 2>&1 &
  echo $! > "$OUT/fastcgi.pid"
  nginx -c "$OUT/nginx/nginx.conf" -p "$OUT/nginx"
  for _ in $(seq 60); do
    curl -sf -o /dev/null "http://127.0.0.1:$PORT/SignIn.axd" && return 0
    sleep 1
  done
  echo "the site did not answer" >&2; return 1
}

stop() {
  [ -f "$OUT/nginx/nginx.pid" ] && kill "$(cat "$OUT/nginx/nginx.pid")" 2>/dev/null || true
  [ -f "$OUT/fastcgi.pid" ] && kill "$(cat "$OUT/fastcgi.pid")" 2>/dev/null || true
  rm -f "$OUT/nginx/nginx.pid" "$OUT/fastcgi.pid"
}

case "${1:-}" in
  build) build ;;
  start) build; start; echo "serving http://127.0.0.1:$PORT/SignIn.axd?UserName=...&UserCode=...&OutletCode=OUT01" ;;
  stop) stop ;;
  test)
    build
    dotnet build tests/Tests.vbproj -c Release -o "$OUT/tests" -nologo -v q -clp:ErrorsOnly
    trap stop EXIT
    start
    SITE_URL="http://127.0.0.1:$PORT" SITE_ROOT="$SITE" mono ~/.nuget/packages/nunit.consolerunner/3.16.3/tools/nunit3-console.exe \
      "$OUT/tests/Tests.dll" --noresult --work="$OUT" | tee "$OUT/nunit.log" || rc=$?
    sed -n 's/.*Test Count: [0-9]*, Passed: \([0-9]*\), Failed: \([0-9]*\).*/\1 passed, \2 failed/p' "$OUT/nunit.log"
    exit "${rc:-0}" ;;
  *) echo "usage: bash site.sh build | start | stop | test" >&2; exit 2 ;;
esac
