#!/bin/sh
# Builds everything and runs all tests under Mono. Needs an X display (DISPLAY) of at least
# 1600x1000, such as Xvfb, and xdotool. The tests' registry is a folder of their own.
set -e
cd "$(dirname "$0")"
gcc -shared -fPIC -O2 -o stubs/ModemLines/libmodemlines.so stubs/ModemLines/modemlines.c -ldl
rm -rf .registry/test
MONO_REGISTRY_PATH="$PWD/.registry/test" LD_PRELOAD="$PWD/stubs/ModemLines/libmodemlines.so" dotnet test T100PCHost.slnx
