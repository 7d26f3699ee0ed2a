#!/bin/bash
# Starts TelroTro's outside-service stand-ins in the background on 127.0.0.1 (after stubs/install.sh);
# "start-services.sh stop" stops them. Pids go to $RUN/pids, logs and data to $RUN.
# Ports (env): AZURITE_PORT 10000, SMTP_PORT 4650, SMTP_WEB_PORT 5080, INVENTORY_PORT 5081,
# SYNC_PORT 5082, SQL_PORT 14330. RUN_DIR (stubs/.run). INVENTORY_DATA (a copy of the sample orders),
# SYNC_LAST_SYNC (UTC last sync time of the sync-service stand-in; default its start time).
S=$(cd "$(dirname "$0")" && pwd)
RUN=${RUN_DIR:-$S/.run}
PIDS=$RUN/pids
T=$S/.tools

stop() {
  [ -f "$PIDS" ] || return 0
  while read -r name pid; do
    # azurite ignores SIGTERM and may linger after SIGINT closes it
    if [ "$name" = azurite ]; then kill -INT "$pid"; else kill "$pid"; fi 2>/dev/null
    for _ in $(seq 25); do kill -0 "$pid" 2>/dev/null || break; sleep 0.2; done
    kill -KILL "$pid" 2>/dev/null
  done < "$PIDS"
  rm -f "$PIDS"
}

start() { # name port command...
  local name=$1 port=$2; shift 2
  "$@" > "$RUN/$name.log" 2>&1 &
  echo "$name $!" >> "$PIDS"
  for _ in $(seq 150); do
    (echo > "/dev/tcp/127.0.0.1/$port") 2>/dev/null && { echo "$name on 127.0.0.1:$port"; return; }
    kill -0 $! 2>/dev/null || break
    sleep 0.2
  done
  echo "$name did not start, see $RUN/$name.log" >&2
}

stop
[ "$1" = stop ] && exit 0
mkdir -p "$RUN"

# Connections are kept open longer than Mono keeps an idle one (100 s): Mono's client can hang
# reusing a connection that the server closed after its default 5 s.
start azurite ${AZURITE_PORT:=10000} "$T/azurite/node_modules/.bin/azurite-blob" --blobHost 127.0.0.1 \
  --blobPort $AZURITE_PORT --blobKeepAliveTimeout 600 --inMemoryPersistence --skipApiVersionCheck --silent

start smtp4dev ${SMTP_PORT:=4650} "$T/smtp4dev/smtp4dev" --baseappdatapath="$RUN/smtp4dev" --nousersettings --db= \
  --hostname=localhost --bindaddress=127.0.0.1 --disableipv6 --smtpport=$SMTP_PORT --tlsmode=ImplicitTls \
  --tlscertificate="$T/smtp-cert.pem" --tlscertificateprivatekey="$T/smtp-key.pem" --smtpallowanycredentials \
  --imapport= --pop3port= --urls=http://127.0.0.1:${SMTP_WEB_PORT:-5080}

DATA=${INVENTORY_DATA:-$RUN/orders.json}
[ -f "$DATA" ] || cp "$S/InventoryApi/orders.json" "$DATA"
start inventory ${INVENTORY_PORT:=5081} dotnet "$S/InventoryApi/bin/Release/net10.0/InventoryApi.dll" \
  --port $INVENTORY_PORT --data "$DATA"

start sync ${SYNC_PORT:=5082} dotnet "$S/SyncService/bin/Release/net10.0/SyncService.dll" --port $SYNC_PORT \
  ${SYNC_LAST_SYNC:+--last-sync $SYNC_LAST_SYNC}

SQL=$S/SqlServer/bin/Release/net10.0/SqlServer.dll
[ ! -f "$SQL" ] || start sqlserver ${SQL_PORT:=14330} dotnet "$SQL" --port $SQL_PORT --db "$RUN/tortevan.db" \
  --schema "$S/../db/schema.sql"
