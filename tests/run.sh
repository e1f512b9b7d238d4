#!/usr/bin/env bash
# Builds the whole solution, then runs every xunit test project under Mono and Xvfb.
# Prints the totals as "N passed, N failed" and exits non-zero when a build or a test fails.
set -u
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build LightweightSurvey.slnx -nologo -v:q || exit 1
packages=${NUGET_PACKAGES:-$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')}
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
results=$(mktemp -d)
status=0
mkdir -p "$results/home"
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  name=$(basename "$dll" .dll)
  # Each test assembly runs in an app domain of its own, as a plug-in runs in a host that has no managed entry
  # assembly; a fresh HOME keeps the settings the tests write out of the user's own.
  HOME="$results/home" xvfb-run -a mono "$runner" "$dll" -parallel none -noshadow -xml "$results/$name.xml" || status=1
done
python3 - "$results" <<'PY'
import glob, sys, xml.etree.ElementTree as ET
passed = failed = skipped = 0
for f in glob.glob(sys.argv[1] + "/*.xml"):
    for a in ET.parse(f).getroot().iter("assembly"):
        passed += int(a.get("passed", 0)); failed += int(a.get("failed", 0)) + int(a.get("errors", 0)); skipped += int(a.get("skipped", 0))
print(f"{passed} passed, {failed} failed, {skipped} skipped")
PY
exit $status
