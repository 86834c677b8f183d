#!/bin/bash
# Builds every part and the KERNEL32 stand-in, then runs the tests under Mono with it preloaded.
set -e
cd "$(dirname "$0")"
gcc -shared -fPIC -o stubs/libkernel32.so stubs/kernel32.c
for p in 001_ClassLibraryInstaller/src 001_ClassLibraryInstaller/example 002_OMSBForWindows/src 003_OMSBService/src; do
    dotnet build $p
done
LD_PRELOAD=$PWD/stubs/libkernel32.so dotnet test 001_ClassLibraryInstaller/tests
