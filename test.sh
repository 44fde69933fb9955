#!/usr/bin/env bash
# Builds every part listed in build.proj and runs the tests under Mono; prints "N passed, N failed".
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
rm -f tests/counts.txt tests/TestResults.xml
dotnet msbuild build.proj -restore -m -v:m -nologo
runner="$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
rc=0
(cd tests/bin/Debug && timeout -k 10 600 mono "$runner" Tests.dll -noshadow -parallel none -xml ../../TestResults.xml) || rc=$?
# A native crash of Mono's libgdiplus (seldom) ends the runner, or leaves it hanging, before it writes its
# results (a whole run takes under two minutes): run once more.
if [ ! -f tests/TestResults.xml ]; then
  rc=0; (cd tests/bin/Debug && timeout -k 10 600 mono "$runner" Tests.dll -noshadow -parallel none -xml ../../TestResults.xml) || rc=$?
fi
python3 - <<'PY'
import xml.etree.ElementTree as E
a = E.parse('tests/TestResults.xml').getroot().find('assembly')
line = f"{a.get('passed')} passed, {a.get('failed')} failed, {a.get('skipped')} skipped"
print(line)
open('tests/counts.txt', 'w').write(line + "\n")
PY
exit $rc
