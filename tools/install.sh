#!/usr/bin/env bash
# The program's install, for a laid-out run folder (start.sh's, the README's, Program.Tests'):
# what the installer leaves in the common application data folder (the run folder's ProgramData:
# settings file, AssemblyInfo.xml, My Favorites, My Examples and the frequently used list, trial.dat
# with the Essential Pack not activated, encrypted at layout) is copied there without replacing what
# is there already, and
# ApplicationPath and IMPackMetaDataPath are recorded under the settings' registry key, as 012's
# Installer records them. The workbook reader the program ships (stubs/Office, in place of Excel) is
# recorded as an installed Excel is, by its ProgID and version, where the editor's graph import looks.
#   tools/install.sh <run folder> [<common application data folder, /usr/share under Mono>]
set -eu
export MONO_IOMAP=all
RUN=$(cd "$1" && pwd); DATA=${2:-/usr/share}
[ "$RUN/ProgramData" -ef "$DATA" ] || cp -rn "$RUN/ProgramData/." "$DATA/"
# The settings are read by the project's own INIFile (016, as the build leaves it).
SETTINGS=$RUN/resources.xml csharp -r:"$(dirname "$0")/../016_REnginePathManager/src/bin/Debug/net48/REnginePathManager.dll" -e 'var p = Environment.GetEnvironmentVariable("SETTINGS");
  var s = new REnginePathManager.REnginePathManager.INIFile(ref p); var ok = s.parseINIFile(); var k = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(s.RegistryKey);
  k.SetValue("ApplicationPath", s.ApplicationInstallPath); k.SetValue("IMPackMetaDataPath", s.InteractivitesFolder + @"\PackMetaData.xml"); k.Close();
  Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(@"Excel.Application\CurVer").SetValue("", "Excel.Application.16");'
