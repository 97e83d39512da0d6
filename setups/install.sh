#!/bin/sh
# The installer's part, here: makes HKCU\Software\SelriRo\RenlaVik (Mono keeps the registry as
# files under ~/.mono/registry) with the installer's values, and puts data/track2000.mdb and
# doc/Renlavik.chm under Directory.
# Usage: setups/install.sh [directory]   (default ~/Renlavik/)
# AddinInstall, ServerInstall, ManagerInstall ("true" or not) and Database may be given as
# environment variables; Database is otherwise left to 001_Config.
set -e
dir="${1:-$HOME/Renlavik/}"
case "$dir" in */) ;; *) dir="$dir/" ;; esac
here=$(cd "$(dirname "$0")" && pwd)
mkdir -p "${dir}data" "${dir}doc"
rm -f "${dir}data/track2000.mdb"
sqlite3 "${dir}data/track2000.mdb" < "$here/data/track2000.sql"
cp "$here/doc/Renlavik.chm" "${dir}doc/"
key="$HOME/.mono/registry/CurrentUser/software/selriro/renlavik"
mkdir -p "$key"
value() { [ -z "$2" ] || printf '  <value name="%s" type="string">%s</value>\n' "$1" "$2"; }
{
  echo "<values>"
  value Directory "$dir"
  value Version "3.0"
  value AddinInstall "${AddinInstall:-true}"
  value ServerInstall "${ServerInstall:-true}"
  value ManagerInstall "${ManagerInstall:-true}"
  value ShowPublicWarning "1"
  value ShowWordWarning "1"
  value Database "$Database"
  echo "</values>"
} > "$key/values.xml"
echo "Installed under $dir"
