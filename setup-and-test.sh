#!/usr/bin/env bash
# Installs what is missing (Debian's mono-complete and xvfb), builds the program, its three station
# plug-ins, the stand-in station server and the tests, and runs the tests under Xvfb with Mono.
set -euo pipefail
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null; then
  SUDO=$(command -v sudo || true)
  $SUDO apt-get update
  DEBIAN_FRONTEND=noninteractive $SUDO apt-get install -y mono-complete xvfb xauth
fi
dotnet build CastaNet.slnx
cd tests/CastaNet.Tests/bin/Debug/net48
MONO_IOMAP=all LANG=C.UTF-8 xvfb-run -a mono xunit.console.exe CastaNet.Tests.dll -noappdomain -parallel none
