#!/bin/sh
# Builds the program and its tests, then runs each test in a process of its own under Xvfb: the
# program keeps its settings in shared fields, and each test starts it as a fresh process does.
set -e
here=$(cd "$(dirname "$0")" && pwd)
. "$here/stubs/env.sh" "$0"
dotnet build "$here/tests/ChainCopy2.Tests/ChainCopy2.Tests.vbproj" -nologo -v q
out="$here/tests/ChainCopy2.Tests/bin/Debug/net48"
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
passed=0; failed=0
tests=$(awk '/^Public Class /{c=$3} /<Fact>/{f=1; next} f && /Public Sub /{sub(/\(.*/, "", $3); print c "." $3; f=0}' "$here"/tests/ChainCopy2.Tests/*.vb)
for test in $tests; do
    log="$out/$test.log"
    timeout 600 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" "$out/ChainCopy2.Tests.dll" -method "ChainCopy2.Tests.$test" -parallel none -noshadow > "$log" 2>&1 || true
    cat "$log"
    total=$(sed -n 's/.*Total: \([0-9]*\),.*/\1/p' "$log" | tail -1)
    bad=$(sed -n 's/.*Errors: \([0-9]*\), Failed: \([0-9]*\),.*/\1 \2/p' "$log" | tail -1)
    if [ -z "$total" ]; then failed=$((failed + 1)); echo "$test: the runner gave no result"; continue; fi
    set -- $bad
    failed=$((failed + $1 + $2)); passed=$((passed + total - $2))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$passed" -gt 0 ]
