#!/usr/bin/env bash
# Builds every part and test project into bin/ and runs all tests under Mono.
# Usage: ./build.sh            build and test
#        ./build.sh build      build only
set -euo pipefail
cd "$(dirname "$0")"

# Parts in build order (a part joins as soon as it compiles).
PARTS=(
  MelneNia/src/MelneNia.csproj
  stubs/Outlook/Outlook.vbproj
  stubs/IWshRuntimeLibrary/IWshRuntimeLibrary.vbproj
  stubs/Synthesis/Synthesis.vbproj
  stubs/DAO/DAO.vbproj
  BravaTo/src/BravaTo.vbproj
  CoilEngine/src/CoilEngine.vbproj
  JalleLorDortatro/src/JalleLorDortatro.vbproj
  NortaTec/src/NortaTec.vbproj
)
TESTS=(
  tests/MelneNia.Tests/MelneNia.Tests.csproj
  tests/BravaTo.Tests/BravaTo.Tests.vbproj
  tests/CoilEngine.Tests/CoilEngine.Tests.vbproj
  tests/JalleLorDortatro.Tests/JalleLorDortatro.Tests.vbproj
  tests/NortaTec.Tests/NortaTec.Tests.vbproj
)

for p in "${PARTS[@]}" "${TESTS[@]}"; do
  dotnet build "$p" -c Release -nologo -v q -clp:ErrorsOnly
done
[ "${1:-}" = build ] && exit 0

runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net4*/xunit.console.exe | tail -1)
if [ -z "${DISPLAY:-}" ]; then
  export DISPLAY=:99
  pgrep -f "Xvfb :99" >/dev/null || (Xvfb :99 -screen 0 1280x1024x24 -nolisten tcp -noreset >/dev/null 2>&1 &)
  sleep 1
fi
passed=0; failed=0; rc=0
mkdir -p bin/TestResults
for t in "${TESTS[@]}"; do
  name=$(basename "$t"); name=${name%.*}
  mono "$runner" "bin/$name.dll" -noshadow -parallel none -xml "bin/TestResults/$name.xml" || rc=1
  p=$(grep -o 'passed="[0-9]*"' "bin/TestResults/$name.xml" | head -1 | tr -dc 0-9)
  f=$(grep -o 'failed="[0-9]*"' "bin/TestResults/$name.xml" | head -1 | tr -dc 0-9)
  e=$(grep -o 'errors="[0-9]*"' "bin/TestResults/$name.xml" | head -1 | tr -dc 0-9)
  passed=$((passed + ${p:-0})); failed=$((failed + ${f:-0} + ${e:-0}))
done
echo "$passed passed, $failed failed"
[ $rc -eq 0 ] && [ $failed -eq 0 ]
