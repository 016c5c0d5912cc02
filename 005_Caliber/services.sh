#!/usr/bin/env bash
# Starts and stops the stand-in services that the program calls where the real ones can't be had (the
# README's stand-ins table):   eval "$(bash 005_Caliber/services.sh start)"   ...   bash 005_Caliber/services.sh stop
# "start" starts each on its local port, prints the export lines that point the program at them, and notes
# each process id in the program's settings folder (services.pids); "stop" ends those processes. What the
# services keep lands in that folder too: ${XDG_CONFIG_HOME:-~/.config}/Caliber.
set -u
here="$(cd "$(dirname "$0")/.." && pwd)"
appdata="${XDG_CONFIG_HOME:-$HOME/.config}/Caliber"
pids="$appdata/services.pids"
mkdir -p "$appdata"
if [ "${1:-}" = stop ]; then
  [ -f "$pids" ] && while read -r pid; do kill "$pid" 2>/dev/null; done <"$pids"
  rm -f "$pids"; exit 0
fi
[ "${1:-}" = start ] || { echo "usage: services.sh start|stop" >&2; exit 2; }
# run LOG COMMAND...: starts a service in the background, away from this script's standard output.
run() { local log="$1"; shift; "$@" </dev/null >>"$appdata/$log" 2>&1 & echo $! >>"$pids"; }

# SendGrid's service (stubs/SendGrid): the mail send and the bounce report's events (app.config sendGridEventsAPI),
# at localhost:5090, where SENDGRID_HOST names no other host.
if [ -z "${SENDGRID_HOST:-}" ]; then
  run sendgrid.log mono "$here/stubs/SendGrid/bin/Debug/SendGridStandIn.exe" http://localhost:5090/ "$appdata/sendgrid-mail.jsonl"
  echo "export SENDGRID_HOST=http://localhost:5090"
fi

# The third-party printing provider's SmartConnect service (stubs/SmartConnect): the orders that Create Statements and
# the print jobs send (app.config BasicHttpBinding_ISmartConnect, localhost:5091), kept in the folder smartconnect-orders.
run smartconnect.log mono "$here/stubs/SmartConnect/bin/Debug/SmartConnectStandIn.exe" http://localhost:5091/ "$appdata/smartconnect-orders"
