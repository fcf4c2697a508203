#!/usr/bin/env bash
# Builds the native stand-ins in stubs/ (see each source file's header).
# libuser32stub.so replaces user32.dll for SELDATIX under Mono (dllmap in SELDATIX/src/SELDATIX.dll.config).
set -euo pipefail
cd "$(dirname "$0")"
cc -shared -fPIC -O2 -o libuser32stub.so user32.c
