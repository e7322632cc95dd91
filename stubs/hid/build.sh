#!/usr/bin/env bash
# Builds the HID device stand-in (hidstub.c) into build/libhidstub.so; see hidstub.c and README.md.
set -e
cd "$(dirname "$0")"
mkdir -p ../../build
gcc -shared -fPIC -O2 -Wall -o ../../build/libhidstub.so hidstub.c -lpthread -ldl
