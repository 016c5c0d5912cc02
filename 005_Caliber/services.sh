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

# The print queue, a device this machine lacks (Debian's cups and printer-driver-cups-pdf): cupsd on localhost at
# CALIBER_CUPS_PORT (6310), from a config folder of its own, with one queue, CaliberPDF, the default printer, that
# writes each print job as a PDF file into $appdata/printed. cups-pdf reads its settings from /etc/cups only, so
# cupsd runs in a mount namespace of its own that sees the folder's cups-pdf.conf there (root, as cups-pdf needs).
# CUPS_SERVER names it to the program once the queue runs.
if [ -z "${CUPS_SERVER:-}" ] && command -v cupsd >/dev/null; then
  port="${CALIBER_CUPS_PORT:-6310}"; cups="${TMPDIR:-/tmp}/caliber-cups-$(echo "$appdata" | md5sum | cut -c1-8)"
  rm -rf "$cups"; mkdir -p "$cups" "$appdata/printed"; cp -r /etc/cups/. "$cups/"; mkdir -p "$cups/spool/tmp" "$cups/cache" "$cups/state" "$cups/log"
  chmod 755 "$cups"; chown -R lp:lp "$cups/spool" "$cups/cache" "$cups/state"
  sed -i -e '/^Listen /d' -e '/^Port /d' -e 's/^Browsing .*/Browsing No/' -e "1i Listen localhost:$port\nListen $cups/cups.sock" "$cups/cupsd.conf"
  printf '%s\n' "ServerRoot $cups" "RequestRoot $cups/spool" "TempDir $cups/spool/tmp" "CacheDir $cups/cache" "StateDir $cups/state" \
    "ErrorLog $cups/log/error_log" "AccessLog $cups/log/access_log" "PageLog $cups/log/page_log" "User lp" "Group lp" "SystemGroup root" >"$cups/cups-files.conf"
  sed -i "s|^Out .*|Out $appdata/printed|" "$cups/cups-pdf.conf"
  run cups.log unshare -m sh -c 'mount --bind "$1/cups-pdf.conf" /etc/cups/cups-pdf.conf && exec cupsd -f -c "$1/cupsd.conf" -s "$1/cups-files.conf"' sh "$cups"
  for _ in $(seq 50); do lpstat -h "$cups/cups.sock" -r 2>/dev/null | grep -q "is running" && break; sleep 0.2; done
  lpadmin -h "$cups/cups.sock" -p CaliberPDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd -o PageSize=Letter >>"$appdata/cups.log" 2>&1
  lpadmin -h "$cups/cups.sock" -d CaliberPDF >>"$appdata/cups.log" 2>&1
  lpstat -h "$cups/cups.sock" -p CaliberPDF >/dev/null 2>&1 && echo "export CUPS_SERVER=localhost:$port"
fi

# A mail server (Debian's python3-aiosmtpd) for the program's own SMTP mail (E-mail Settings: server localhost, port
# CALIBER_SMTP_PORT, 2525, no SSL): it takes every mail and keeps each as it came, one file a mail in $appdata/mail/new.
if /usr/bin/python3 -c 'import aiosmtpd' 2>/dev/null; then
  run smtp.log /usr/bin/python3 -m aiosmtpd -n -l "localhost:${CALIBER_SMTP_PORT:-2525}" -c aiosmtpd.handlers.Mailbox "$appdata/mail"
fi

# The task agent (stubs/TaskAgent): the Advanced Automation jobs and AR > Import Lockbox File's list, at the address the
# task agent partner's BaseUrl names (the sample book: http://localhost:5093/taskagent); the jobs are kept in taskagent-jobs.json.
run taskagent.log mono "$here/stubs/TaskAgent/bin/Debug/TaskAgentStandIn.exe" http://localhost:5093/taskagent/ "$appdata/taskagent-jobs.json"

# The third-party printing provider's SmartConnect service (stubs/SmartConnect): the orders that Create Statements and
# the print jobs send (app.config BasicHttpBinding_ISmartConnect, localhost:5091), kept in the folder smartconnect-orders.
run smartconnect.log mono "$here/stubs/SmartConnect/bin/Debug/SmartConnectStandIn.exe" http://localhost:5091/ "$appdata/smartconnect-orders"
