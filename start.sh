#!/usr/bin/env bash
# Starts TagInit the way a station runs it here: builds if needed, starts the Core service
# stand-in, then TagInit with the device stand-ins' file and the null sound device (under Xvfb
# where there is no display), and stops the stand-in when TagInit exits.
set -euo pipefail
cd "$(dirname "$0")"
bash ./setup.sh
dotnet build TagInit.slnx -nologo -v quiet
export ALSA_CONFIG_PATH="$PWD/stubs/sound/asound.conf" MONO_IOMAP=all
export TAGINIT_DEVICES="${TAGINIT_DEVICES:-$PWD/stubs/Devices/bin/Debug/net48/devices.txt}"
(cd stubs/CoreServer/bin/Debug/net48 && exec mono CoreServer.exe </dev/null) &
core=$!
trap 'kill $core 2>/dev/null || true' EXIT
sleep 2
cd src/DrabeVia.DorreLio.TagInit/bin/Debug/net48
if [ -n "${DISPLAY:-}" ]; then
  mono DrabeVia.DorreLio.TagInit.exe
else
  xvfb-run -a -s "-screen 0 1280x1024x24" mono DrabeVia.DorreLio.TagInit.exe
fi
