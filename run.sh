#!/bin/sh
# Starts ChainCopy2 on Linux: built if needed, under Mono with the Windows stand-ins of stubs/ wired
# in (FastCopy and HandBrakeCLI put where the program looks for them). Needs a display: on a
# machine without one, start it as "xvfb-run -a ./run.sh".
set -e
here=$(cd "$(dirname "$0")" && pwd)
. "$here/stubs/env.sh" "$0"
out="$here/src/bin/Debug/net48"
[ -f "$out/ChainCopy2.exe" ] || dotnet build "$here/src/ChainCopy2.vbproj" -nologo -v q
cp -r "$here/stubs/FastCopy" "$here/stubs/HandBrake" "$out/"
exec mono "$out/ChainCopy2.exe" "$@"
