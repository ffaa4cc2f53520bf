#!/usr/bin/env bash
# Starts SetQueW under Mono in the folder that stands for drive C: ($SETQUEW_DRIVE, by default
# ~/SetQueW-C), made ready by drive-c.sh. Arguments go to the program (MMDDAA: automatic mode).
set -e
here=$(cd "$(dirname "$0")/.." && pwd)
drive=${SETQUEW_DRIVE:-$HOME/SetQueW-C}
zones=$(bash "$here/stubs/drive-c.sh" "$drive")
cd "$drive"
TZDIR="$zones" exec mono "$here/src/bin/Debug/net48/SetQueW.exe" "$@"
