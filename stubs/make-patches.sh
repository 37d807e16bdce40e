#!/bin/sh
# Writes into the folder given as $1 the stand-in installers: a copy of hotfix.sh under each file
# name that the program knows (PatchXP.LoadArrayList, and the patch of the update-server stand-in),
# padded to the exact byte size that it checks, with its run bit.
mkdir -p "$1"
while read -r name size; do
    cp "$(dirname "$0")/hotfix.sh" "$1/$name"
    truncate -s "$size" "$1/$name"
    chmod +x "$1/$name"
done <<'LIST'
WindowsXP-KB885836-x86-ITA.exe 534248
WindowsXP-KB873339-x86-ITA.exe 617192
WindowsXP-KB885835-x86-ITA.exe 3111144
WindowsXP-KB888302-x86-ITA.exe 401128
WindowsXP-KB885250-x86-ITA.exe 791784
WindowsXP-KB891781-x86-ITA.exe 410344
WindowsXP-KB888113-x86-ITA.exe 373992
WindowsXP-KB890859-x86-ITA.exe 6105840
WindowsXP-KB896358-x86-ITA.exe 1044208
WindowsXP-KB896422-x86-ITA.exe 725744
WindowsXP-KB890046-x86-ITA.exe 528624
WindowsXP-KB896428-x86-ITA.exe 530672
WindowsXP-KB901214-x86-ITA.exe 631024
WindowsXP-KB903235-x86-ITA.exe 500464
WindowsXP-KB893756-x86-ITA.exe 696560
WindowsXP-KB899591-x86-ITA.exe 589040
WindowsXP-KB899587-x86-ITA.exe 743152
WindowsXP-KB896423-x86-ITA.exe 569072
WindowsXP-KB893066-v2-x86-ITA.exe 796400
WindowsInstaller-KB893803-v2-x86.exe 2584848
WindowsXP-KB905414-x86-ITA.exe 612352
LIST
