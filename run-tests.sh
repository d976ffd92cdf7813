#!/usr/bin/env bash
# Builds every part, then runs every test assembly with the NUnit console under Mono, on a virtual display.
# Prints "N passed, N failed" last; exits non-zero when the build or a test fails.
set -e
cd "$(dirname "$0")"
dotnet build NoBrainerNet.slnx -nologo -v q
runner=$(ls ~/.nuget/packages/nunit.consolerunner/3.16.3/tools/nunit3-console.exe)
cd bin
assemblies="CalleVo.dll CXML.dll ElriNia.dll DBaseObject.dll TorviBex.dll TaskIMDataTypes.dll InstallExtractor.exe PropertyRental.dll NoBrainerNet.exe"
set +e
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" $assemblies --skipnontestassemblies --agents=1 --result=TestResult.xml
status=$?
set -e
python3 - <<'PY'
import xml.etree.ElementTree as ET
run = ET.parse("TestResult.xml").getroot()
print(f"{run.get('passed')} passed, {run.get('failed')} failed")
PY
exit $status
