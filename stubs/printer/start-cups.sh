#!/usr/bin/env bash
# Stand-in for the store's printer: a CUPS queue H2502MT_PRN on this machine, made the default,
# that writes every job it takes to /tmp/h2502mt-prn.out (each job overwrites it). The queue uses
# CUPS's generic PostScript model, so the file holds the PostScript of the last job (a raw queue
# on a file: device completes its jobs without writing anything).
# Installs CUPS only when it is missing (Debian, run as root), starts cupsd when it is not running.
# Check a job with: lpstat -W completed -o   (or look at /tmp/h2502mt-prn.out)
set -euo pipefail
queue=${H2502MT_PRN:-H2502MT_PRN}
out=${H2502MT_PRN_OUT:-/tmp/h2502mt-prn.out}
if ! command -v cupsd >/dev/null || ! command -v lpadmin >/dev/null || ! command -v lpr >/dev/null; then
  apt-get update -q
  DEBIAN_FRONTEND=noninteractive apt-get install -y --no-install-recommends cups cups-client cups-bsd
fi
# CUPS refuses file: devices unless FileDevice is on.
conf=/etc/cups/cups-files.conf
if ! grep -q '^FileDevice Yes' "$conf"; then
  sed -i '/^#\?FileDevice/d' "$conf"; echo 'FileDevice Yes' >>"$conf"
  pid=$(pgrep -x cupsd || true); [ -n "$pid" ] && kill "$pid" && sleep 1
fi
if ! pgrep -x cupsd >/dev/null; then
  mkdir -p /run/cups; cupsd
  for _ in $(seq 1 20); do lpstat -r 2>/dev/null | grep -q "is running" && break; sleep 0.5; done
fi
touch "$out"; chmod 666 "$out"
lpadmin -p "$queue" -E -v "file://$out" -m drv:///sample.drv/generic.ppd -o PageSize=A4 2>/dev/null
lpoptions -d "$queue" >/dev/null
cupsenable "$queue"; cupsaccept "$queue"
lpstat -d -p "$queue"
