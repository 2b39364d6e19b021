#!/usr/bin/env bash
# Builds the program and its tests, starts the FTP server of the HOSTMONSTER tests, then runs the
# tests under Mono and Xvfb against the stand-ins (stubs/dbquery/start.sh must have run).
set -e
cd "$(dirname "$0")"
ftp/start.sh
dotnet build DShuttle.Tests -v q -nologo
runner=$(ls -d ~/.nuget/packages/nunit.consolerunner/3.16.3/tools)
set +e
# Mono finds no desktop opener here; its process log records what the program asks to open.
export MONO_LOG_LEVEL=debug MONO_LOG_MASK=io-layer-process MONO_LOG_DEST=/tmp/dshuttle-opener.log
# An own Xvfb on a free display, used only once it answers: the tests' first window opens at once.
display=90
while [ -e /tmp/.X$display-lock ] || [ -e /tmp/.X11-unix/X$display ]; do display=$((display + 1)); done
Xvfb :$display -screen 0 1280x1024x24 -nolisten tcp -noreset >/tmp/dshuttle-xvfb.log 2>&1 &
xvfb=$!
trap 'kill $xvfb 2>/dev/null' EXIT
export DISPLAY=:$display
unset XAUTHORITY
for try in $(seq 150); do xdotool getdisplaygeometry >/dev/null 2>&1 && break; sleep 0.2; done
xdotool getdisplaygeometry >/dev/null 2>&1 || { cat /tmp/dshuttle-xvfb.log; echo "Xvfb on $DISPLAY does not answer"; exit 1; }
MONO_IOMAP=all mono "$runner/nunit3-console.exe" \
  DShuttle.Tests/bin/Debug/net48/DShuttle.Tests.dll --inprocess --noresult "$@" | tee /tmp/dshuttle-tests.out
status=${PIPESTATUS[0]}
sed -n 's/.*Test Count: [0-9]*, Passed: \([0-9]*\), Failed: \([0-9]*\).*/\1 passed, \2 failed/p' /tmp/dshuttle-tests.out
exit "$status"
