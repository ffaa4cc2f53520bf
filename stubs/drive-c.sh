#!/usr/bin/env bash
# Stand-in for what Windows gives SetQueW, made in the folder that stands for drive C: (the
# program's C:\ paths are single names in it, the program runs there):
# - Windows' time zone "Pacific Standard Time" (GetBuildDate), as a zone folder for Mono's TZDIR;
# - Windows' case-insensitive names: the code spells two files two ways, so each second spelling
#   is a link to the first and both name one file;
# - Windows' one meaning of CurDir() & "\z7za.exe": the program writes that name beside this folder,
#   and Mono, which turns \ into / when it starts a program, runs it from inside the folder.
# Usage: drive-c.sh FOLDER   (prints the zone folder to pass as TZDIR)
set -e
drive=$1
mkdir -p "$drive/zoneinfo"
ln -sfn /usr/share/zoneinfo/America/Los_Angeles "$drive/zoneinfo/Pacific Standard Time"
ln -sfn 'C:\Pos\NonSet.snc' "$drive/C:\\pos\\NonSet.snc"
ln -sfn 'C:\Pos\OrderSQ1.que' "$drive/C:\\pos\\orderSQ1.que"
ln -sfn "../$(basename "$drive")\\z7za.exe" "$drive/z7za.exe"
echo "$drive/zoneinfo"
