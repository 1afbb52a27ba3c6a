#!/usr/bin/env bash
# Starts the warehouse display as a user runs it here: the reader stand-in on 127.0.0.1 with a tags
# file, the tag database (made from Database/Schema.sql and SampleData.sql when it is missing), and
# the program, with its IPAddress and SQLDataSource settings pointed at them in the user settings
# file that the program itself reads and saves. Under xvfb-run when no display is set.
# Usage: start.sh [tags file] [database file]
set -eu
here=$(cd "$(dirname "$0")" && pwd)
data=${XDG_DATA_HOME:-$HOME/.local/share}/WarehouseDemo
tags=$(realpath "${1:-$here/demo/tags.txt}")
db=$(realpath -m "${2:-$data/warehouse.sdf}")
bin=$here/src/bin/Debug/net48
exe=$bin/WarehouseDemo.exe
[ -f "$exe" ] || dotnet build "$here/../WarehouseDemo.slnx" -nologo -v q
if [ ! -f "$db" ]; then
    mkdir -p "$(dirname "$db")"
    cat "$bin/Database/Schema.sql" "$bin/Database/SampleData.sql" | sqlite3 "$db"
fi
# Mono keeps the user settings under the SHA-1 of the program's file URL.
dir=$data/WarehouseDemo.exe_Url_$(printf 'file://%s' "$exe" | sha1sum | cut -c1-40)
mkdir -p "$dir"
[ -s "$dir/user.config" ] || cat > "$dir/user.config" <<'EOF'
<?xml version="1.0" encoding="utf-8"?>
<configuration>
  <configSections>
    <sectionGroup name="userSettings" type="System.Configuration.UserSettingsGroup, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089">
      <section name="My.MySettings" type="System.Configuration.ClientSettingsSection, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089" requirePermission="false" />
    </sectionGroup>
  </configSections>
  <userSettings><My.MySettings>
  <setting name="IPAddress" serializeAs="String">
    <value></value>
  </setting>
  <setting name="SQLDataSource" serializeAs="String">
    <value></value>
  </setting>
</My.MySettings></userSettings>
</configuration>
EOF
sed -z -i -e 's|\(<setting name="IPAddress" serializeAs="String">\s*<value>\)[^<]*|\1127.0.0.1|' \
    -e "s|\(<setting name=\"SQLDataSource\" serializeAs=\"String\">\s*<value>\)[^<]*|\1$db|" "$dir/user.config"
mono "$here/../stubs/LLRPReader/bin/Debug/net48/LLRPReader.exe" "$tags" &
reader=$!
trap 'kill $reader 2>/dev/null' EXIT
if [ -n "${DISPLAY:-}" ]; then mono "$exe"; else xvfb-run -a -s "-screen 0 1600x1000x24" mono "$exe"; fi
