#!/usr/bin/env bash
# Builds, lays out and serves coves at http://127.0.0.1:$PORT/coves/.
#   bash site.sh build   builds the parts and lays the site out in out/site
#   bash site.sh start   builds, then serves until stopped (Ctrl-C)
#   bash site.sh test    builds, serves in the background, runs the tests, stops
set -euo pipefail
cd "$(dirname "$0")"
top=$PWD out=$PWD/out site=$PWD/out/site
export PORT=${PORT:-8080} FASTCGI_PORT=${FASTCGI_PORT:-9000} SQL_PORT=${SQL_PORT:-14330}
export COVES_DB=${COVES_DB:-$out/coves.db} MONO_IOMAP=all
pids=""
trap 'kill $pids 2>/dev/null || true' EXIT

build() {
  dotnet build -nologo -v q 001_ASP/src/App.vbproj -o "$out/bin"
  dotnet build -nologo -v q stubs/sqlserver -o "$out/sqlserver"
  dotnet build -nologo -v q stubs/adodb -o "$out/adodb"
  rm -rf "$site"; mkdir -p "$site/gasolinera/corteturno"
  cp -r 002_coves/src/. "$site/"; rm -rf "$site/bin" "$site/obj"
  cp 003_gasolineracorteturno/src/* "$site/gasolinera/corteturno/"
  mkdir -p "$site/bin"; cp "$out"/bin/*.dll "$site/bin/"
  # CreateObject finds the ADO stand-in in the site root.
  cp "$out/adodb/ADODB.dll" "$site/"
  sed -i "s/127.0.0.1,14330/127.0.0.1,$SQL_PORT/" "$site/web.config"
}

# The stand-in SQL Server, on the database file COVES_DB (created from coves.sql when new).
database() {
  mono "$out/sqlserver/sqlserver.exe" "$SQL_PORT" "$COVES_DB" 002_coves/src/coves.sql &
  pids="$pids $!"
  for i in $(seq 30); do (echo > "/dev/tcp/127.0.0.1/$SQL_PORT") 2>/dev/null && return; sleep 1; done
  echo "the SQL Server stand-in did not start" >&2; exit 1
}

site() {
  mkdir -p "$out/nginx"
  sed -e "s|@PORT@|$PORT|; s|@FASTCGI_PORT@|$FASTCGI_PORT|; s|@SITE@|$site|; s|@OUT@|$out/nginx|g" \
    nginx.conf > "$out/nginx/nginx.conf"
  PATH=$top/stubs:$PATH fastcgi-mono-server4 /applications=/coves:"$site"/ \
    /socket=tcp:127.0.0.1:"$FASTCGI_PORT" > "$out/fastcgi.log" 2>&1 &
  pids="$pids $!"
  nginx -c "$out/nginx/nginx.conf" &
  pids="$pids $!"
  for i in $(seq 120); do curl -sf -o /dev/null "http://127.0.0.1:$PORT/coves/prueba.aspx" && return; sleep 1; done
  echo "the site did not start" >&2; cat "$out/fastcgi.log" >&2; exit 1
}

case "${1:-}" in
  build) build ;;
  start) build; database; site; echo "serving http://127.0.0.1:$PORT/coves/"; wait ;;
  test)
    build; rm -f "$COVES_DB"; site
    # First the pages with no database behind them; then, on a new start (SqlClient's pool holds
    # back new connections for a while after a failure), with the stand-in running.
    dotnet test tests --filter Category=SinBaseDatos
    kill $pids; wait $pids || true; pids=""
    database; site
    dotnet test tests --filter Category!=SinBaseDatos ;;
  *) echo "usage: bash site.sh build|start|test" >&2; exit 2 ;;
esac
