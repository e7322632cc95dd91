#!/usr/bin/env bash
# Builds every part into build/ and runs the tests there under Mono (see README.md).
set -uo pipefail
cd "$(dirname "$0")"
for s in stubs/*/build.sh; do [ -f "$s" ] && { bash "$s" || { echo "0 passed, 1 failed"; exit 1; }; }; done
dotnet build Octopus.slnx -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
runner=$(ls -d "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48)
cp -f "$runner"/* build/
export MONO_IOMAP=all HOME="$(mktemp -d)"
export XDG_CONFIG_HOME="$HOME/.config" MONO_REGISTRY_PATH="$HOME/registry"
cd build
rc=0; rm -f ../test-results-*.xml
# -noreset: an X server that resets when its last client leaves refuses connections for a moment,
# and Mono's start-up can meet that moment; the screen is xvfb-run's default.
for t in *.Tests.dll; do
  timeout -k 10 900 xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" mono xunit.console.exe "$t" -noshadow -xml "../test-results-${t%.dll}.xml" || rc=1
done
cd ..
python3 - <<'PY'
import glob, xml.etree.ElementTree as ET
p = f = 0
for x in glob.glob("test-results-*.xml"):
    try:
        for a in ET.parse(x).getroot().iter("assembly"):
            p += int(a.get("passed", 0)); f += int(a.get("failed", 0)) + int(a.get("errors", 0) or 0)
    except Exception:
        f += 1
print(f"{p} passed, {f} failed")
PY
exit $rc
