#!/usr/bin/env bash
# Builds the solution and runs every test (forms under Xvfb, sound to the null device).
set -euo pipefail
cd "$(dirname "$0")"
bash ./setup.sh
export ALSA_CONFIG_PATH="$PWD/stubs/sound/asound.conf" MONO_IOMAP=all
xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test TagInit.slnx
