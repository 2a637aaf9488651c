#!/usr/bin/env bash
# Builds the program and starts it with the analyser stand-in from stubs/ attached; with
# --no-analyser, the program starts alone. The stand-in ends when the program ends.
set -e
cd "$(dirname "$0")"
gcc -shared -fPIC -O2 -o stubs/ModemLines/libmodemlines.so stubs/ModemLines/modemlines.c -ldl
dotnet build T100PCHost.slnx -nologo -v q
rm -rf .registry/start
mkdir -p .registry
export MONO_REGISTRY_PATH="$PWD/.registry/start" LD_PRELOAD="$PWD/stubs/ModemLines/libmodemlines.so"
if [ "$1" != --no-analyser ]; then
    coproc ANALYSER { exec mono stubs/Analyser/bin/Debug/net48/Analyser.exe 2>.registry/analyser.log; }
    read -r port <&"${ANALYSER[0]}"
    echo "Analyser stand-in on $port (log: .registry/analyser.log)"
fi
mono src/bin/Debug/net48/T100PCHost.exe
