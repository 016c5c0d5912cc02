#!/usr/bin/env bash
# Starts the program under Mono (on the user's display, or Xvfb where there is none), with the local data
# host (db/setup.sh sample) named by CALIBER_PGSQL. At start the program reads the registry value that a
# Windows machine with .NET Framework 4 holds (NDP\v4\Full Install = 1); Mono, which serves that framework,
# keeps its registry in files and lacks the value, so it is written there first.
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
# Where the user has no connection settings (Caliber/ConnectionSettings.xml beside update-urls.json), the program's
# own class saves the one Tools > Connection Settings saves for the data host started above: Direct, with a SQL
# Server connection string, which the data host stand-in serves.
if [ ! -f "$appdata/ConnectionSettings.xml" ]; then
  MONO_IOMAP=all csharp -r:AlmeVo.dll -r:CaliberData.dll /dev/stdin >/dev/null <<'EOF'
var settings = new CaliberData.ConnectionSettings();
string error = "";
settings.Load(ref error);
settings.ConnectionType = AlmeVo.Enums.ConnectionTypes.Direct;
settings.ConnectionString = "Provider=SQLOLEDB;Server=local;Database=caliber;UID=caliber;PWD=caliber";
settings.Save(ref error);
EOF
fi
# The program runs on the user's display where there is one, else on a display of its own (Xvfb). It is written
# for a US locale (its currency text, dates); Mono takes its culture from LANG.
display=(xvfb-run -a)
[ -n "${DISPLAY:-}" ] && display=()
env LANG=en_US.UTF-8 MONO_IOMAP=all "${display[@]}" mono Caliber.exe "$@"
