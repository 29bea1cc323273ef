#!/bin/sh
# Starts one program of the product from bin/ under Mono, e.g. ./start.sh Manage; on a machine
# without a display it runs under Xvfb. Other arguments go to the program.
cd "$(dirname "$0")/bin" || exit 1
export MONO_IOMAP=all MONO_REGISTRY_PATH="$PWD/registry"
export LD_LIBRARY_PATH="$PWD${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
exe="$1.exe"
shift
if [ -n "$DISPLAY" ]; then exec mono "$exe" "$@"; else exec xvfb-run -a mono "$exe" "$@"; fi
