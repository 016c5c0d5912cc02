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
cd 005_Caliber/src/bin/Debug
MONO_IOMAP=all exec xvfb-run -a mono Caliber.exe "$@"
