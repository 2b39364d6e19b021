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
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner/nunit3-console.exe" \
  DShuttle.Tests/bin/Debug/net48/DShuttle.Tests.dll --inprocess --noresult "$@" | tee /tmp/dshuttle-tests.out
status=${PIPESTATUS[0]}
sed -n 's/.*Test Count: [0-9]*, Passed: \([0-9]*\), Failed: \([0-9]*\).*/\1 passed, \2 failed/p' /tmp/dshuttle-tests.out
exit "$status"
