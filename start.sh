#!/usr/bin/env bash
# Starts the built program under Mono (build first: see README.md), with the licence server's
# stand-in on 127.0.0.1. Arguments go to the program, e.g. ./start.sh /reg
# Uses the DISPLAY it is given. LICENCE_PORT picks the stand-in's port (default: a random one).
set -eu
root="$(cd "$(dirname "$0")" && pwd)"
app="$root/AceFileShredder/src/bin/Debug/net48/AceFileShredder.exe"
server="$root/stubs/LicenceServer/bin/Debug/net48/LicenceServer.exe"
port="${LICENCE_PORT:-$((20000 + RANDOM % 40000))}"

# Windows always has HKLM\...\CurrentVersion\InstallDate; Mono's registry (files) lacks it.
# Seed it with this machine's install time, keeping a value already there.
dir="${MONO_REGISTRY_PATH:-/etc/mono/registry}/LocalMachine/software/microsoft/windows nt/currentversion"
if ! grep -qs 'name="InstallDate"' "$dir/values.xml"; then
  installed=$(stat -c %W /); [ "$installed" -gt 0 ] || installed=$(stat -c %Y /etc/hostname)
  mkdir -p "$dir"
  [ -f "$dir/values.xml" ] || echo '<values>' > "$dir/values.xml"
  sed -i '\#</values>#d' "$dir/values.xml"
  printf '<value name="InstallDate"\ntype="int">%s</value>\n</values>\n' "$installed" >> "$dir/values.xml"
fi

# The start-up list's key, which Windows always has too.
mkdir -p "$HOME/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/run"

mono "$server" "$port" &
server_pid=$!
trap 'kill $server_pid 2>/dev/null' EXIT
for _ in $(seq 50); do (echo > "/dev/tcp/127.0.0.1/$port") 2>/dev/null && break; sleep 0.2; done
export ACESHREDDER_API_URL="${ACESHREDDER_API_URL:-http://127.0.0.1:$port/}"
export MONO_IOMAP="${MONO_IOMAP:-all}"
mono "$app" "$@"
