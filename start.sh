#!/bin/bash
# Starts AirBack under Mono with its stand-ins: the vendor web API (stubs/WebApi), the backup agent
# (stubs/Agent) and Notepad (stubs/Notepad, registered as the viewer of .log files). The Windows environment
# the program reads is laid out under one data folder.
# ./start.sh --restore <path>/AirBackRestore.exe starts instead a restore tool copied to a backup destination.
set -e
[ "$1" = --restore ] && RESTORE=$(realpath "$2")
cd "$(dirname "$0")"
DATA=${AIRBACK_DATA:-$HOME/.airback}
PORT=${AIRBACK_WEBAPI_PORT:-18080}
BIN=AirBack/bin/Debug
[ -f $BIN/AirBack.exe ] && [ -f $BIN/Notepad.exe ] || dotnet build AirBack.sln
for d in windir ProgramData ProgramFiles APPDATA LOCALAPPDATA USERPROFILE native registry webapi; do mkdir -p "$DATA/$d"; done
WIZ="$DATA/ProgramFiles/Paragon Software/Recovery Media Builder/program/rmb2"
mkdir -p "$WIZ" && cp -u stubs/rmbwizard/bin/Debug/rmbwizard.exe "$WIZ/"
export MONO_IOMAP=all ABNATIVE_DIR="$DATA/native" MONO_REGISTRY_PATH="$DATA/registry" \
  windir="$DATA/windir" SystemRoot="$DATA/windir" SystemDrive="C:" ProgramData="$DATA/ProgramData" \
  ProgramFiles="$DATA/ProgramFiles" APPDATA="$DATA/APPDATA" LOCALAPPDATA="$DATA/LOCALAPPDATA" \
  USERPROFILE="$DATA/USERPROFILE" AIRBACK_WEBAPI_HOST="http://127.0.0.1:$PORT/"
[ -n "$RESTORE" ] && exec mono "$RESTORE"
mono $BIN/Notepad.exe /register  # .log association (HKCR\.log\shell\open\command) for the log screen's "詳細"
mono stubs/WebApi/bin/Debug/WebApiStub.exe $PORT "$DATA/webapi" & WEBAPI=$!
mono $BIN/AirBackAgent.exe & AGENT=$!
trap 'kill $WEBAPI $AGENT 2>/dev/null' EXIT
mono $BIN/AirBack.exe "$@"
