#!/usr/bin/env bash
# Builds everything (the program, its stand-ins and the tests) and runs the tests under Mono.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build stubs/Games/Game.vbproj -nologo -v q
dotnet build stubs/WebSites/WebSites.vbproj -nologo -v q
dotnet build tests/Tests.vbproj -nologo -v q
export MONO_IOMAP=all PATH="$PWD/stubs/Games/bin/path:$PATH"
# The web sites' stand-in, serving what the tests put in its folder
export TFMM_WEB_DIR="$(mktemp -d)" http_proxy=http://127.0.0.1:8931
mono stubs/WebSites/bin/Debug/net48/WebSites.exe "$TFMM_WEB_DIR" 8931 > /tmp/tfmm-web.log 2>&1 &
web=$!
trap 'kill $web 2>/dev/null; rm -rf "$TFMM_WEB_DIR"' EXIT
runner="$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
set +e
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/net48/Tests.dll -parallel none -noshadow "$@" | tee /tmp/tfmm-test.log
status=${PIPESTATUS[0]}
set -e
grep -E "^=== TEST EXECUTION SUMMARY|Total: " /tmp/tfmm-test.log >/dev/null || exit 1
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \3 \4/p' /tmp/tfmm-test.log | tail -1 | { read total failed skipped; echo "$((total - failed - skipped)) passed, $failed failed, $skipped skipped"; }
exit "$status"
