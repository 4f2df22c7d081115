#!/bin/sh
# Writes Mono's registry files into the directory given, so that the MicroStation install that
# Route Planner looks for (HKLM\SOFTWARE\Wow6432Node\Bentley\Microstation\{...}\WorkspacePath)
# names the stand-in's workspace folder beside this script. Then:
#   export MONO_REGISTRY_PATH=<that directory>
set -e
[ -n "$1" ] || { echo "usage: $0 REGISTRY_DIR" >&2; exit 2; }
workspace=$(cd "$(dirname "$0")/workspace" && pwd)
key="$1/LocalMachine/software/wow6432node/bentley/microstation/{00000000-0000-0000-0000-000000000000}"
mkdir -p "$key"
value=$(printf '%s' "$workspace" | sed 's/&/\&amp;/g; s/</\&lt;/g; s/>/\&gt;/g')
printf '<values>\n<value name="WorkspacePath"\ntype="string">%s</value>\n</values>\n' "$value" > "$key/values.xml"
