Imports System.IO
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' 013 as the pack setup runs it: PackRegistryManager.exe with a command and the packs ($ between
''' packs, _ for a space), on the program's folder (registered under SOFTWARE\RensaLio\Raptivity)
''' and trial.dat in the common application data folder, which 018's FileManager reads.
''' </summary>
Public Class PackRegistryManagerTests
    Implements IDisposable

    Private Const REGISTRY_KEY As String = "SOFTWARE\RensaLio\Raptivity"
    Private Shared ReadOnly TrialFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Belrivo", "Interactivities")
    Private Shared ReadOnly TrialFile As String = Path.Combine(TrialFolder, "trial.dat")
    Private ReadOnly _runFolder As String = Path.Combine(Path.GetTempPath(), "packregistry-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _setupPackInfo As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PackInfoXml.xml")
    Private ReadOnly _savedTrial As Byte()
    Private ReadOnly _savedPath As Object

    ' The program's folder with its list of packs, the setup's list beside the exe (shipped with
    ' 013), and trial.dat as the program's install leaves it (data/ProgramData: no pack activated),
    ' encrypted by 018's FileManager.
    Public Sub New()
        Dim strRepo As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(strRepo, "Everest.slnx"))
            strRepo = Path.GetDirectoryName(strRepo.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Directory.CreateDirectory(_runFolder)
        File.WriteAllText(Path.Combine(_runFolder, "PackInfoXml.xml"), "<PackInfo><Pack id=""1"" name=""Essential Pack"" version=""7.0""/></PackInfo>")
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey(REGISTRY_KEY)
            _savedPath = objKey.GetValue("ApplicationPath")
            objKey.SetValue("ApplicationPath", _runFolder)
            objKey.SetValue("Version", "7.0")
        End Using
        If File.Exists(TrialFile) Then _savedTrial = File.ReadAllBytes(TrialFile)
        Directory.CreateDirectory(TrialFolder)
        File.Copy(Path.Combine(strRepo, "data", "ProgramData", "Belrivo", "Interactivities", "trial.dat"), TrialFile, True)
        Assert.True(New SuiteActivation.FileManager().EncryptFile())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey(REGISTRY_KEY)
            If _savedPath Is Nothing Then objKey.DeleteValue("ApplicationPath", False) Else objKey.SetValue("ApplicationPath", _savedPath)
        End Using
        If _savedTrial Is Nothing Then File.Delete(TrialFile) Else File.WriteAllBytes(TrialFile, _savedTrial)
        Directory.Delete(_runFolder, True)
    End Sub

    Private Shared Function Run(ByVal strArguments As String) As Integer
        Dim objInfo As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PackRegistryManager.exe") & """ " & strArguments)
        objInfo.UseShellExecute = False
        objInfo.EnvironmentVariables("MONO_IOMAP") = "all"
        Using objProcess As Process = Process.Start(objInfo)
            Assert.True(objProcess.WaitForExit(60000), "PackRegistryManager " & strArguments & " did not end")
            Return objProcess.ExitCode
        End Using
    End Function

    ' The packs of trial.dat as the program's FileManager reads them; none may be activated.
    Private Shared Function NonActivatedPacks() As String()
        Dim objFileManager As New SuiteActivation.FileManager()
        Assert.True(objFileManager.ReadPacks())
        Assert.Empty(objFileManager.NonDeactivatedPacks.Where(Function(s) s IsNot Nothing))
        Return objFileManager.NonActivatedPacks.Where(Function(s) s IsNot Nothing).ToArray()
    End Function

    <Fact>
    Public Sub InstallAddsThePacksNotActivatedAndUninstallRemovesThem()
        Assert.Equal(0, Run("i Booster_Pack$Extra_Pack"))
        Assert.Equal({"Essential Pack", "Booster Pack", "Extra Pack"}, NonActivatedPacks())
        ' The program's list of packs is replaced by the setup's one, which names the new pack.
        Assert.Equal(File.ReadAllText(_setupPackInfo), File.ReadAllText(Path.Combine(_runFolder, "PackInfoXml.xml")))
        Assert.Equal("NA", New SuiteActivation.FileManager().ReadFileEntry("SessionID"))

        Assert.Equal(0, Run("u Booster_Pack"))
        Assert.Equal({"Essential Pack", "Extra Pack"}, NonActivatedPacks())
    End Sub

    <Fact>
    Public Sub InstallingAPackAgainAddsASecondLineThatUninstallRemovesWithTheFirst()
        Run("i Booster_Pack")
        Run("i Booster_Pack")
        Assert.Equal({"Essential Pack", "Booster Pack", "Booster Pack"}, NonActivatedPacks())
        Run("u Booster_Pack")
        Assert.Equal({"Essential Pack"}, NonActivatedPacks())
    End Sub

    <Fact>
    Public Sub AnUnknownCommandOrNoneChangesNothing()
        Dim bytBefore As Byte() = File.ReadAllBytes(TrialFile)
        Assert.Equal(0, Run("install Booster_Pack"))
        Assert.Equal(0, Run(""))
        Assert.Equal(bytBefore, File.ReadAllBytes(TrialFile))
        Assert.Equal({"Essential Pack"}, NonActivatedPacks())
    End Sub

    ''' <summary>An uninstall that fails (no packs named) ends with an exit code the setup can see.</summary>
    <Fact>
    Public Sub AFailedUninstallEndsWithANonZeroExitCode()
        Assert.NotEqual(0, Run("u"))
    End Sub

End Class
