#!/usr/bin/env bash
# Stand-in for the calendar's Windows installer: writes the registry value Startpath (the calendar's
# folder with a trailing separator) into Mono's registry, under
# HKEY_CURRENT_USER\Software\NORSANIA\Adventskalender, as a fresh install leaves it.
# Usage: bash stubs/install-startpath.sh [folder]   (default: the built calendar's folder)
set -e
dir=$(cd "${1:-$(dirname "$0")/../001_AdventsKalender/src/bin/Debug/net48}" && pwd)
key=~/.mono/registry/CurrentUser/software/norsania/adventskalender
mkdir -p "$key"
echo "<values><value name=\"Startpath\" type=\"string\">$dir/</value></values>" > "$key/values.xml"
