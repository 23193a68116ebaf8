#!/usr/bin/env bash
# Installs what building, testing and running need on Debian (the .NET SDK is expected on PATH).
set -euo pipefail
packages="mono-complete libmono-sqlite4.0-cil libdevil1c2 sqlite3 gcc xvfb xauth"
missing=$(for p in $packages; do dpkg -s "$p" >/dev/null 2>&1 || echo "$p"; done)
if [ -n "$missing" ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing
fi
