#!/usr/bin/env bash
# Starts the program under Mono, with the game stand-ins on PATH and the web sites' stand-in
# serving the folder $TFMM_WEB_DIR (default: web/) through the proxy setting.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all PATH="$PWD/stubs/Games/bin/path:$PATH" http_proxy=http://127.0.0.1:8931
web_dir="${TFMM_WEB_DIR:-$PWD/web}"
mkdir -p "$web_dir"
mono stubs/WebSites/bin/Debug/net48/WebSites.exe "$web_dir" 8931 > /dev/null 2>&1 &
web=$!
trap 'kill $web 2>/dev/null' EXIT
program=src/bin/Debug/net48/ThiefFanMissionManager.exe
if [ -n "${DISPLAY:-}" ]; then mono "$program"; else xvfb-run -a -s "-screen 0 1280x1024x24" mono "$program"; fi
