Imports System.IO
Imports Everest

''' <summary>
''' The child process's side: runs one scenario through the program's own classes, from the run
''' folder, on this (the UI) thread, and writes what came of it as "key=value" lines.
''' </summary>
Public Module Scenarios
    Public Function Main(ByVal astrArgs() As String) As Integer
        Try
            ' The common application data folder of the program is the laid-out one.
            Utils.AllUsersApplicationDataPath = Path.Combine(RunFolder.Folder, "ProgramData")
            Select Case astrArgs(0)
                Case "StartApp" : StartApp()
                Case "RecentList" : RecentList()
            End Select
            Return 0
        Catch ex As Exception
            Console.WriteLine("error=" & ex.ToString().Replace(vbLf, " "))
            Return 1
        End Try
    End Function

    Private Sub Report(ByVal strKey As String, ByVal objValue As Object)
        Console.WriteLine(strKey & "=" & CStr(objValue).Replace(vbLf, " "))
    End Sub

    ''' <summary>As AppStarter does: the controller, then "StartApp"; the licence refusal is answered No.</summary>
    Private Function Start() As Dialogs
        Dim objDialogs As New Dialogs("No")
        GlobalVars.ApplicationControllerInst = New ApplicationController()
        Report("result", GlobalVars.ApplicationControllerInst.ExecuteCommand("StartApp"))
        Return objDialogs
    End Function

    Private Sub StartApp()
        Using objDialogs As Dialogs = Start()
            For Each strMessage As String In objDialogs.Messages
                Report("message", strMessage)
            Next
            Report("refused", objDialogs.Messages.Any(Function(m) m.StartsWith(REnginePermitManager.Utils.GetString("LICENCE_NOT_FOUND"))))
            Report("mainMade", Not GlobalVars.EverestMainInst Is Nothing)
            Report("mainShown", Not GlobalVars.EverestMainInst Is Nothing AndAlso GlobalVars.EverestMainInst.Visible)
        End Using
    End Sub

    ''' <summary>The recent list and the opened list of InteractivityManagerModel, after the start.</summary>
    Private Sub RecentList()
        Start().Dispose()
        Dim objManager As InteractivityManagerModel = GlobalVars.InteractivityManagerInst
        Dim strWork As String = Path.Combine(Path.GetTempPath(), "program-tests-" & Guid.NewGuid().ToString("N"))
        For Each strName As String In {"Quiz1", "Quiz2", "Quiz3", "Quiz4", "Quiz5", "Quiz3"}
            GlobalVars.InteractivityInst = New InteractivityModel()
            GlobalVars.InteractivityInst.InteractivityName = strName
            GlobalVars.InteractivityInst.InteractivityFolderPath = strWork & "\" & strName
            objManager.UpdateRecentInteractivitiesFile()
        Next
        objManager.GetRecentInteractivities()
        Report("recent", String.Join("|", objManager.RecentInteractivityPathList.Cast(Of String)().Select(Function(p) Utils.ParseFileName(p))))

        ' The opened list: Remove takes out the selected interactivity (its folder after a load).
        objManager.OpenedInteractivitiesList = New ArrayList({strWork & "\Quiz5\Quiz5.int"})
        GlobalVars.ApplicationControllerInst.SelectedInteractivity = strWork & "\Quiz5"
        Report("removed", objManager.Remove())
        Report("removedAgain", objManager.Remove())

        ' The untitled interactivity's working folder is discarded.
        Directory.CreateDirectory(Path.Combine(strWork, "untitled1", "Activities"))
        GlobalVars.InteractivityInst.InteractivityFolderPath = Path.Combine(strWork, "untitled1")
        Report("untitledDiscarded", objManager.RemoveUntiteled() AndAlso Not Directory.Exists(Path.Combine(strWork, "untitled1")))
    End Sub
End Module
