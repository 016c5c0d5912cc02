#!/usr/bin/env bash
# Starts the program under Mono and Xvfb, with the local data host (db/setup.sh sample) named by
# CALIBER_PGSQL. At start the program reads the registry value that a Windows machine with .NET
# Framework 4 holds (NDP\v4\Full Install = 1); Mono, which serves that framework, keeps its registry
# in files and lacks the value, so it is written there first.
set -e
cd "$(dirname "$0")/.."
key="/etc/mono/registry/LocalMachine/software/microsoft/net framework setup/ndp/v4/full"
if [ ! -f "$key/values.xml" ]; then
  mkdir -p "$key"
  printf '<values>\n<value name="Install"\ntype="int">1</value>\n</values>\n' > "$key/values.xml"
fi
eval "$(bash db/setup.sh sample)"
# The stand-in services (005_Caliber/services.sh: SendGrid ...) start here and stop with the program.
appdata="${XDG_CONFIG_HOME:-$HOME/.config}/Caliber"
eval "$(bash 005_Caliber/services.sh start)"
trap "bash '$PWD/005_Caliber/services.sh' stop" EXIT
# Every outside service the program calls is on this machine (the README's settings table).
export CALIBER_HOADTS_URL="${CALIBER_HOADTS_URL:-http://localhost/hoadts/HOADTS.asmx}" \
  CALIBER_ALLIANCE_API_URL="${CALIBER_ALLIANCE_API_URL:-http://localhost/alliance/}"
# The update check at each start reads update-urls.json (UpdateUrls.FilePath: Caliber/update-urls.json in
# the user's application data, $XDG_CONFIG_HOME or ~/.config under Mono). Where the user has none, it gets
# the address of a feed file on this machine (the updater's XML appcast) that names the running version,
# so the check runs here and finds nothing newer.
if [ ! -f "$appdata/update-urls.json" ]; then
  version="$(monodis --assembly 005_Caliber/src/bin/Debug/Caliber.exe | sed -n 's/^Version: *//p')"
  mkdir -p "$appdata"
  printf '<?xml version="1.0" encoding="UTF-8"?>\n<item>\n  <version>%s</version>\n  <url>file://%s/caliber-setup.exe</url>\n  <mandatory>false</mandatory>\n</item>\n' \
    "$version" "$appdata" > "$appdata/caliber-desktop-update.xml"
  printf '{\n  "update-url": "file://%s/caliber-desktop-update.xml",\n  "update-url-64": "file://%s/caliber-desktop-update.xml"\n}\n' \
    "$appdata" "$appdata" > "$appdata/update-urls.json"
fi
cd 005_Caliber/src/bin/Debug
# The program is written for a US locale (its currency text, dates); Mono takes its culture from LANG.
env LANG=en_US.UTF-8 MONO_IOMAP=all xvfb-run -a mono Caliber.exe "$@"
