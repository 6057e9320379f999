#!/usr/bin/env bash
# Starts the program under Xvfb, as the README says: builds it (the build lays out the run folder),
# puts in place what the install leaves in the common application data folder (the packs'
# activation file with the Essential Pack not activated), starts the stand-in server, runs the
# program, and stops the server when the program ends.
set -eu
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build -v q 004_Everest/src/Everest.vbproj
dotnet build -v q stubs/StandInServer/StandInServer.vbproj
RUN=004_Everest/src/bin/Debug/net48
cp -rn $RUN/ProgramData/. /usr/share/
if [ ! -f /usr/share/Belrivo/Interactivities/trial.dat ]; then
  mkdir -p /usr/share/Belrivo/Interactivities
  printf '/*********Do not delete this file********/\nSessionID=NA\n<PackInfo>\nEssential Pack=false\n</PackInfo>\n' > /usr/share/Belrivo/Interactivities/trial.dat
  csharp -r:$RUN/SuiteActivation.dll -e 'new SuiteActivation.FileManager().EncryptFile();'
fi
mkdir -p ~/Desktop   # Mono's file dialogs start there and refuse to open without it
mono stubs/StandInServer/bin/Debug/net48/StandInServer.exe $RUN/resources.xml &
trap 'kill $!' EXIT
(cd $RUN && xvfb-run -a mono Everest.exe)
