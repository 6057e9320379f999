#!/usr/bin/env bash
# Starts the program under Xvfb, as the README says: builds it (the build lays out the run folder),
# puts in place what the install leaves (tools/install.sh: the common application data folder's
# files, among them trial.dat with the Essential Pack not activated, and the registry values),
# starts the stand-in server, runs the program, and stops the server when the program ends.
set -eu
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build -v q 004_Everest/src/Everest.vbproj
dotnet build -v q stubs/StandInServer/StandInServer.vbproj
RUN=004_Everest/src/bin/Debug/net48
tools/install.sh $RUN
mkdir -p ~/Desktop   # Mono's file dialogs start there and refuse to open without it
mono stubs/StandInServer/bin/Debug/net48/StandInServer.exe $RUN/resources.xml &
trap 'kill $!' EXIT
(cd $RUN && xvfb-run -a mono Everest.exe)
