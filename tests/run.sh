#!/usr/bin/env bash
# Builds both programs, starts the device stand-ins and runs all tests under Xvfb, with a
# throwaway home folder for the till's data (on Mono, My Documents is $HOME).
set -euo pipefail
cd "$(dirname "$0")/.."
export NUGET_PACKAGES="${NUGET_PACKAGES:-$HOME/.nuget/packages}" DOTNET_CLI_HOME="${DOTNET_CLI_HOME:-$HOME}"
export DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1 DOTNET_CLI_UI_LANGUAGE=en MONO_IOMAP=all
dotnet build tests/ZvtPay.Tests
dotnet build tests/Cynobex.Tests
bash stubs/printers.sh
bash stubs/serial.sh
export HOME="$(mktemp -d)" LD_PRELOAD=/tmp/cynobex-seriell/ttyshim.so
# The tests run in a network namespace of their own with only the loopback: nothing but
# 127.0.0.1 can be reached (the spooler is reached through its socket file).
status=0
for t in ZvtPay.Tests Cynobex.Tests; do
  unshare -n bash -c 'ip link set lo up && exec xvfb-run -a -s "-screen 0 1280x1024x24" timeout 1500 dotnet test "tests/$0" --no-build' "$t" || status=1
done
exit $status
