#!/bin/bash
# Builds everything and runs the xunit tests under Mono and Xvfb (the database stand-in must be running).
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all LANG=ja_JP.UTF-8
dotnet build tests/LabelPrintClient.Tests.vbproj -nologo -v q
set +e
xvfb-run -a mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net452/xunit.console.exe \
  tests/bin/Debug/LabelPrintClient.Tests.dll -parallel none 2>&1 | tee /tmp/xunit.out
status=${PIPESTATUS[0]}
set -e
# 'N passed, N failed' line from xunit's summary
awk '/Total:/ {gsub(",", ""); t=$3; e=$5; f=$7; s=$9} END {if (t != "") print "Tests: " t-e-f-s " passed, " e+f " failed, " s " skipped"}' /tmp/xunit.out
exit $status
