#!/usr/bin/env bash
# Installs what building and running need where it is missing: Mono (the net48 runtime on
# Linux), libgdiplus (System.Drawing), ALSA's library (sounds, played to stubs/sound's null
# device) and Xvfb (a display for the forms where there is none).
set -euo pipefail
missing=()
command -v mono >/dev/null 2>&1 || missing+=(mono-complete)
dpkg -s libgdiplus >/dev/null 2>&1 || missing+=(libgdiplus)
dpkg -s libasound2 >/dev/null 2>&1 || missing+=(libasound2)
command -v xvfb-run >/dev/null 2>&1 || missing+=(xvfb xauth)
if [ ${#missing[@]} -gt 0 ]; then
  SUDO=""; [ "$(id -u)" -ne 0 ] && SUDO=sudo
  $SUDO apt-get update
  DEBIAN_FRONTEND=noninteractive $SUDO apt-get install -y "${missing[@]}"
fi
