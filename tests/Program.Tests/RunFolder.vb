Imports System.IO

''' <summary>
''' The test output folder, laid out once as the program's run folder (data/ encrypted where
''' data/encrypt.lst says, the plug-ins where the program loads them, then installed by
''' tools/install.sh), and the child process that runs a scenario there: "mono Program.Tests.exe
''' scenario", whose lines "key=value" come back.
''' </summary>
Public Module RunFolder
    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly _lock As New Object

    ''' <summary>Lays the run folder out again (each scenario starts from the shipped data).</summary>
    Public Sub LayOut()
        SyncLock _lock
            Dim strRepo As String = Folder
            Do Until File.Exists(Path.Combine(strRepo, "Everest.slnx"))
                strRepo = Path.GetDirectoryName(strRepo.TrimEnd(Path.DirectorySeparatorChar))
            Loop
            ' What an earlier scenario left (its licence, data, registry and work) goes first.
            For Each strFolder As String In {"ProgramData", "registry", "Work"}
                If Directory.Exists(Path.Combine(Folder, strFolder)) Then Directory.Delete(Path.Combine(Folder, strFolder), True)
            Next
            File.Delete(Path.Combine(Folder, "License.dat"))
            Global.Layout.Layout.LayOut(Path.Combine(strRepo, "data"), Folder)
            Place({"REngineScoAgent.dll", "REngineScriptAgent.dll"}, "Publish")
            Place({"FenroRex.dll"}, Path.Combine("Select", "Thumbnails"))
            Place({"LeftMediaPaneBasicMenu.dll", "MiscMenu.dll", "TheoriesMenu.dll"}, Path.Combine("Select", "MenuExtensions"))
            ' The install, as start.sh runs it: the laid-out ProgramData is the scenario's common
            ' application data folder, and the registry values go to the scenario's registry.
            Dim objInfo As New ProcessStartInfo("bash", """" & Path.Combine(strRepo, "tools", "install.sh") & """ """ & Folder & """ """ & Path.Combine(Folder, "ProgramData") & """")
            objInfo.UseShellExecute = False
            objInfo.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(Folder, "registry")
            Using objProcess As Process = Process.Start(objInfo)
                objProcess.WaitForExit()
                If objProcess.ExitCode <> 0 Then Throw New Exception("tools/install.sh failed")
            End Using
        End SyncLock
    End Sub

    Private Sub Place(ByVal astrFiles() As String, ByVal strFolder As String)
        Directory.CreateDirectory(Path.Combine(Folder, strFolder))
        For Each strFile As String In astrFiles
            File.Copy(Path.Combine(Folder, strFile), Path.Combine(Folder, strFolder, strFile), True)
        Next
    End Sub

    ''' <summary>Runs a scenario in its own process; gives its "key=value" lines (a key may repeat).</summary>
    Public Function Run(ByVal strScenario As String) As List(Of KeyValuePair(Of String, String))
        LayOut()
        Dim objInfo As New ProcessStartInfo("mono", """" & Path.Combine(Folder, "Program.Tests.exe") & """ " & strScenario)
        objInfo.WorkingDirectory = Folder
        objInfo.UseShellExecute = False
        objInfo.RedirectStandardOutput = True
        objInfo.RedirectStandardError = True
        ' The registry the scenario writes (where the installer records the packs) is its own.
        objInfo.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(Folder, "registry")
        ' A home of its own, whose Desktop (where Mono's file dialogs start) exists.
        Directory.CreateDirectory(Path.Combine(Folder, "home", "Desktop"))
        objInfo.EnvironmentVariables("HOME") = Path.Combine(Folder, "home")
        Using objProcess As Process = Process.Start(objInfo)
            Dim strError As Threading.Tasks.Task(Of String) = objProcess.StandardError.ReadToEndAsync()
            Dim strOutput As String = objProcess.StandardOutput.ReadToEnd()
            If Not objProcess.WaitForExit(180000) Then objProcess.Kill()
            Dim lstLines As New List(Of KeyValuePair(Of String, String))
            For Each strLine As String In strOutput.Split(ControlChars.Lf)
                Dim intEqual As Integer = strLine.IndexOf("="c)
                If intEqual > 0 Then lstLines.Add(New KeyValuePair(Of String, String)(strLine.Substring(0, intEqual), strLine.Substring(intEqual + 1).TrimEnd(ControlChars.Cr)))
            Next
            If objProcess.ExitCode <> 0 Then Throw New Exception("The scenario " & strScenario & " failed:" & vbLf & strOutput & strError.Result)
            Return lstLines
        End Using
    End Function

    Public Function Value(ByVal lstLines As List(Of KeyValuePair(Of String, String)), ByVal strKey As String) As String
        Return lstLines.Where(Function(l) l.Key = strKey).Select(Function(l) l.Value).LastOrDefault()
    End Function
End Module
