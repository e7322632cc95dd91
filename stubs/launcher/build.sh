#!/usr/bin/env bash
# Builds the launcher (launcher.c) into build/Octopus, linked with the Mono runtime; see launcher.c and README.md.
set -e
cd "$(dirname "$0")"
mkdir -p ../../build
gcc -O2 -Wall -o ../../build/Octopus launcher.c $(pkg-config --libs mono-2 2>/dev/null || echo -lmono-2.0)
