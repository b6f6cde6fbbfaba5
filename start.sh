#!/usr/bin/env bash
# The start command (as root, with DISPLAY set): two stand-in access points, each in a network
# namespace of its own, and the program in a third namespace joined to both (scripts/netns.sh).
# The program's config file points Find BearLake at ap1's subnet and Send BF Mondo at ap1. The
# stand-ins' logs and the Mondo files sent to them go to $PBX_RUN (default /tmp/prinebex).
# What it made is removed when the program closes.
set -u
cd "$(dirname "$0")" || exit 2
export DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1
dotnet build src/PrineBex.vbproj -v q && dotnet build stubs/StandInAP/StandInAP.vbproj -v q || exit 1
source scripts/netns.sh
run=${PBX_RUN:-/tmp/prinebex}
mkdir -p "$run"
perl -0pi -e "s|(\"BroadcastAddress\".*?<value>)[^<]*|\${1}$BROADCAST1|s; s|(\"MondoStartAddress\".*?<value>)[^<]*|\${1}$AP1_ADDR|s" \
  src/bin/Debug/net48/PrineBex.exe.config
trap net_down EXIT
net_up && ap_start 1 "$run" && ap_start 2 "$run" || exit 1
ip netns exec "$NS_APP" mono src/bin/Debug/net48/PrineBex.exe
