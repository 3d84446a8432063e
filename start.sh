#!/usr/bin/env bash
# Starts the program with the Model 2399 stand-in on its serial line. Both run from run/, whose
# folder C: holds the line's link COM3 and the tables to load; the stand-in prints every command
# it receives. Where there is no display the program runs headless under xvfb-run.
set -e
cd "$(dirname "$0")"
dotnet build src -nologo -v q
dotnet build stubs -nologo -v q
gcc -shared -fPIC -o stubs/libptyport.so stubs/ptyport.c -ldl
mkdir -p run/C:
cd run
mono ../stubs/bin/Debug/net48/M2399Stub.exe C:/COM3 &
trap 'kill $!' EXIT
program=(mono ../src/bin/Debug/net48/M2399CmdTableLoader.exe)
[ -n "${DISPLAY:-}" ] || program=(xvfb-run -a "${program[@]}")
LD_PRELOAD=$PWD/../stubs/libptyport.so "${program[@]}"
