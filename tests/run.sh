#!/usr/bin/env bash
# The test command (as root): installs what is missing, builds, starts Xvfb, makes the network
# namespaces of scripts/netns.sh with a stand-in access point in each, and runs the tests inside
# the program's namespace. What it made is removed on exit, also on failure.
set -u
cd "$(dirname "$0")/.." || exit 2
need=""
command -v mono >/dev/null || need="$need mono-complete"
command -v Xvfb >/dev/null || need="$need xvfb"
command -v ip >/dev/null || need="$need iproute2"
if [ -n "$need" ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null || exit 1
fi
export DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1
dotnet build stubs/StandInAP/StandInAP.vbproj -v q && dotnet build tests/PrineBex.Tests -v q || exit 1

source scripts/netns.sh
run=$(mktemp -d)
display=97
while [ -e "/tmp/.X$display-lock" ]; do display=$((display + 1)); done
Xvfb ":$display" -screen 0 1280x800x24 -nolisten tcp >/dev/null 2>&1 &
xvfb=$!
trap 'net_down; kill $xvfb; rm -rf "$run"' EXIT
net_up && ap_start 1 "$run" && ap_start 2 "$run" || exit 1
ip netns exec "$NS_APP" env DISPLAY=":$display" PBX_RUN="$run" PBX_AP1="$AP1_ADDR" PBX_AP2="$AP2_ADDR" \
  PBX_BROADCAST="$BROADCAST1" dotnet test tests/PrineBex.Tests --no-build --logger "console;verbosity=normal"
