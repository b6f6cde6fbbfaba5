#!/usr/bin/env bash
# Sourced by start.sh and tests/run.sh: the network namespaces that the program and the
# stand-in access points run in. Nothing in them reaches any network outside these three.
#   pbx-app  the program (10.201.1.1 toward ap1, 10.201.2.1 toward ap2)
#   pbx-ap1  stand-in access point 1 at 10.201.1.2
#   pbx-ap2  stand-in access point 2 at 10.201.2.2
NS_APP=pbx-app
AP1_ADDR=10.201.1.2
AP2_ADDR=10.201.2.2
BROADCAST1=10.201.1.255
STAND_IN=stubs/StandInAP/bin/Debug/net48/StandInAP.exe

net_down() {
  for ns in pbx-app pbx-ap1 pbx-ap2; do
    ip netns pids "$ns" 2>/dev/null | xargs -r kill 2>/dev/null
    ip netns del "$ns" 2>/dev/null
  done
  rm -rf /etc/netns/pbx-app
  return 0
}

net_up() {
  net_down
  for ns in pbx-app pbx-ap1 pbx-ap2; do
    ip netns add "$ns" && ip -n "$ns" link set lo up || return 1
  done
  for i in 1 2; do
    ip -n pbx-app link add "v$i" type veth peer name ap netns "pbx-ap$i" || return 1
    ip -n pbx-app addr add "10.201.$i.1/24" broadcast "10.201.$i.255" dev "v$i"
    ip -n "pbx-ap$i" addr add "10.201.$i.2/24" broadcast "10.201.$i.255" dev ap
    ip -n pbx-app link set "v$i" up
    ip -n "pbx-ap$i" link set ap up
  done
  # Broadcasts to 255.255.255.255 leave through the default route, toward ap1.
  ip -n pbx-app route add default via "$AP1_ADDR"
  # The program reads its host name's first two addresses (ListenToDFR).
  mkdir -p /etc/netns/pbx-app
  printf '127.0.0.1 localhost\n10.201.1.1 %s\n10.201.2.1 %s\n' "$(hostname)" "$(hostname)" > /etc/netns/pbx-app/hosts
}

# ap_start N FOLDER: stand-in access point N (1 or 2) in pbx-apN, serial number 1234-5678-0N,
# name "Stand-in AP N"; its log is FOLDER/apN.log, a Mondo file sent to it FOLDER/apN.mdo.
ap_start() {
  ip netns exec "pbx-ap$1" mono "$STAND_IN" "10.201.$1.2" "1234-5678-0$1" "Stand-in AP $1" "$2/ap$1.mdo" > "$2/ap$1.log" 2>&1 &
  for _ in $(seq 100); do grep -q ready "$2/ap$1.log" 2>/dev/null && return 0; sleep 0.2; done
  echo "stand-in access point $1 did not start" >&2; return 1
}
