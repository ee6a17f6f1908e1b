#!/usr/bin/env bash
# Stand-in for registry values that Windows and ActiveSync hold on a PC. Mono keeps its registry in
# files (HKCU in ~/.mono/registry/CurrentUser, HKLM in /etc/mono/registry/LocalMachine); this sets a
# key there to hold the one value given.
# Usage: registry.sh HKCU|HKLM 'Key\Sub Key' name value [string|int]   (name "" is the default value)
set -eu
case "$1" in
  HKCU) root="$HOME/.mono/registry/CurrentUser" ;;
  HKLM) root="${MONO_REGISTRY_PATH:-/etc/mono/registry}/LocalMachine" ;;
  *) echo "registry.sh: HKCU or HKLM, not $1" >&2; exit 2 ;;
esac
dir="$root/$(printf '%s' "$2" | tr '\\' / | tr '[:upper:]' '[:lower:]')"
value=$(printf '%s' "$4" | sed -e 's/&/\&amp;/g' -e 's/</\&lt;/g' -e 's/>/\&gt;/g')
mkdir -p "$dir"
printf '<values>\n<value name="%s" type="%s">%s</value>\n</values>\n' "$3" "${5:-string}" "$value" > "$dir/values.xml"
