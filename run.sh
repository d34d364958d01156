#!/bin/bash
# Starts the built program with the host stand-ins of stubs/ (see README.md). Needs a display (Xvfb).
cd "$(dirname "$0")"
. stubs/env.sh
exec mono src/bin/Debug/net48/VPKViewer.exe "$@"
