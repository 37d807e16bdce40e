#!/bin/sh
# Stand-in for a Windows XP patch installer (the real ones are Windows programs). It appends its
# own file name and its arguments to the log named by PATCHXP_LOG, marks its KB as installed in the
# registry stand-in under HKLM\Software\Microsoft\Updates\Windows XP\SP3, and exits 0.
# make-patches.sh pads copies of it to each installer's size.
name=$(basename "$0")
echo "$name $*" >> "${PATCHXP_LOG:-stubs.log}"
kb=$(echo "$name" | grep -o 'KB[0-9]*' | head -n 1)
case "$name" in WindowsInstaller-*-v2-*) kb="${kb}v2" ;; esac
mkdir -p "$MONO_REGISTRY_PATH/LocalMachine/software/microsoft/updates/windows xp/sp3/$(echo "$kb" | tr 'A-Z' 'a-z')"
exit 0
