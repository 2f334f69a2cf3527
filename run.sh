#!/usr/bin/env bash
# Builds the program and the stand-ins in stubs/, then starts the program (./run.sh) in the working
# folder run/, or builds and runs the tests (./run.sh test) in the tests' output folder, where the
# test runner works. There the pseudo-terminals Com10 and Com11 stand for the serial ports, and the
# file port1164 for port 0x48C.
set -eu
top=$(cd "$(dirname "$0")" && pwd)
if [ "${1:-}" = test ]; then
    dotnet build "$top/tests"
    dir=$top/tests/bin/Debug/net48
    command=(mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
             "$dir/580CashDrawerTest.Tests.dll" -noshadow -noappdomain)
else
    dotnet build "$top/src"
    dir=$top/run
    command=(mono "$top/src/bin/Debug/net48/580CashDrawerTest.exe")
fi
mkdir -p "$dir"
cd "$dir"
gcc -shared -fPIC -o libinpout32.so "$top/stubs/inpout32.c"
gcc -shared -fPIC -o libmodemlines.so "$top/stubs/modemlines.c" -ldl
pids=()
trap 'kill "${pids[@]}"' EXIT
for port in Com10 Com11; do
    socat -u pty,raw,echo=0,link=$port open:$port.log,creat,append &
    pids+=($!)
done
while [ ! -e Com10 ] || [ ! -e Com11 ]; do sleep 0.1; done
LD_LIBRARY_PATH=$dir LD_PRELOAD=$dir/libmodemlines.so "${command[@]}"
