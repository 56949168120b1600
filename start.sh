#!/usr/bin/env bash
# Builds both programs, installs them with the phone stand-in (stubs/) into the phone's \Windows
# folder, which is /windows here, and starts one of them as the phone would:
#   ./start.sh settings     the settings program, "Blacklist Setting.exe"
#   ./start.sh screener     the call screener, "Blacklist.exe"
# The stand-in's settings may be given beforehand: PHONE_IMEI, PHONE_IMSI (the SIM; empty: no
# SIM), PHONE_CONTACTS and PHONE_SIM_CONTACTS (contact files, see README.md).
set -e
cd "$(dirname "$0")"
case "$1" in
  settings) exe="Blacklist Setting.exe" ;;
  screener) exe="Blacklist.exe" ;;
  *) echo "usage: $0 settings|screener" >&2; exit 2 ;;
esac
dotnet build Blacklist.sln -nologo -v q
mkdir -p /windows
for part in 001_BlacklistSetting 002_Blacklist; do cp "$part"/src/bin/Debug/net48/* /windows/; done
export MONO_IOMAP=all
export PHONE_IMEI="${PHONE_IMEI-356938035643809}"
export PHONE_IMSI="${PHONE_IMSI-222015550001234}"
export PHONE_CONTACTS="${PHONE_CONTACTS-$PWD/stubs/contacts.txt}"
export PHONE_SIM_CONTACTS="${PHONE_SIM_CONTACTS-$PWD/stubs/sim-contacts.txt}"
cd /windows
if [ -n "$DISPLAY" ]; then exec mono "$exe"; else exec xvfb-run -a mono "$exe"; fi
