#!/usr/bin/env bash
# Installs what is missing (Debian's Mono and Xvfb; NuGet packages come with the build), builds the
# program and its tests, runs them under Xvfb and closes with "N passed, N failed".
set -u
cd "$(dirname "$0")/.."
pakete="mono-runtime libmono-system-windows-forms4.0-cil libmono-system-configuration4.0-cil libmono-system-runtime4.0-cil libmono-system-web4.0-cil xvfb xauth"
fehlt=""
for p in $pakete; do dpkg -s "$p" >/dev/null 2>&1 || fehlt="$fehlt $p"; done
if [ -n "$fehlt" ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $fehlt >/dev/null || exit 1
fi
dotnet build tests/WindowsApplication1.Tests -nologo -v q || exit 1
konsole=$(ls ~/.nuget/packages/nunit.consolerunner/3.16.3/tools/nunit3-console.exe)
cd tests/WindowsApplication1.Tests/bin/Debug/net48
MONO_IOMAP=all xvfb-run -a mono "$konsole" WindowsApplication1.Tests.dll --workers=0 --noresult "$@" | tee /tmp/ixriro_tests.log
status=${PIPESTATUS[0]}
zeile=$(grep -m1 "Test Count:" /tmp/ixriro_tests.log)
passed=$(echo "$zeile" | sed -n 's/.*Passed: \([0-9]*\).*/\1/p')
failed=$(echo "$zeile" | sed -n 's/.*Failed: \([0-9]*\).*/\1/p')
echo "${passed:-0} passed, ${failed:-1} failed"
exit $status
