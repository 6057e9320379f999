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
            REngineCustomization.Utils.AllUsersApplicationDataPath = Utils.AllUsersApplicationDataPath
            Select Case astrArgs(0)
                Case "StartApp" : StartApp()
                Case "RecentList" : RecentList()
                Case "Explore" : Explore()
                Case "NewFromExplorer" : NewFromExplorer()
                Case "NewFromFrequentlyUsed" : NewFromFrequentlyUsed()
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

    Private Sub Pump(ByVal intMilliseconds As Integer)
        Dim dtEnd As Date = Now.AddMilliseconds(intMilliseconds)
        While Now < dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Behind the licence check: after the refused start the licence is handed its pack list (the
    ''' Essential Pack, activated), the packs are recorded where the installer records them, and
    ''' the main window opens as PostConnectionProcessing opens it.
    ''' </summary>
    Private Function OpenMain(ByVal pstrAnswers As String, Optional ByVal pfnStep As Func(Of Form, Boolean) = Nothing) As Dialogs
        Start().Dispose()
        REnginePermitManager.REnginePermitManager.License.getInstance().PackList = New List(Of REnginePermitManager.Pack) From {New REnginePermitManager.Pack("Essential Pack", "7.0", True, False, 0)}
        Using objKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(Utils.INIManager.RegistryKey)
            objKey.SetValue("ApplicationPath", Utils.INIManager.ApplicationInstallPath)
            objKey.SetValue("IMPackMetaDataPath", Utils.INIManager.InteractivitesFolder & "\PackMetaData.xml")
        End Using
        ' The explorer's data as the media explorer starts it, with its all-users folder (My
        ' Favorites, My Examples, as the installer leaves them) in the laid-out one.
        RaptivityObjects.Common.LicObject = REnginePermitManager.Utils.LicenseObject
        RaptivityObjects.Common.INIObject = Utils.INIManager
        RaptivityObjects.Common.SetPathVariables()
        RaptivityObjects.Common.AllUsersIDXPath = Path.Combine(Utils.AllUsersApplicationDataPath, "Raptivity", "Interactivities", "IDX")
        For Each strFile As String In {"MyFavorites.dll", "MyExamples.dll"}
            File.Copy(Path.Combine(RunFolder.Folder, strFile), Path.Combine(RaptivityObjects.Common.AllUsersIDXPath, strFile), True)
        Next
        RaptivityObjects.Common.AllUsersMyFavoritesXmlPath = Path.Combine(RaptivityObjects.Common.AllUsersIDXPath, "MyFavorites.dll")
        RaptivityObjects.Common.AllUsersMyExamplesXmlPath = Path.Combine(RaptivityObjects.Common.AllUsersIDXPath, "MyExamples.dll")
        Call New RaptivityObjects.XmlDataObjectsFiller().LoadMediaExplorerXML()
        Dim objDialogs As New Dialogs(pstrAnswers, pfnStep)
        GlobalVars.EverestMainInst.Show()
        Pump(1000)
        Return objDialogs
    End Function

    Private Sub Explore()
        Using objDialogs As Dialogs = OpenMain("")
            Pump(8000)
            For Each strMessage As String In objDialogs.Messages
                Report("message", strMessage)
            Next
        End Using
    End Sub

    ''' <summary>Finds a control of a form by type and, when given, its text.</summary>
    Private Function Find(Of T As Control)(ByVal objRoot As Control, Optional ByVal strText As String = Nothing) As T
        For Each objChild As Control In objRoot.Controls
            If TypeOf objChild Is T AndAlso (strText Is Nothing OrElse objChild.Text = strText) Then Return CType(objChild, T)
            Dim objFound As T = Find(Of T)(objChild, strText)
            If Not objFound Is Nothing Then Return objFound
        Next
        Return Nothing
    End Function

    ''' <summary>In the media explorer: Essential Pack, Questions, then the Quiz Question tile.</summary>
    Private Function PickQuizQuestion(ByVal objForm As Form) As Boolean
        If Not TypeOf objForm Is InteractivityExplorer.MediaExplorer Then Return False
        Find(Of RaptivityButton.VistaButton)(objForm, "Essential Pack").PerformClick()
        Find(Of RaptivityButton.VistaButton)(objForm, "Questions").PerformClick()
        Click(Find(Of ThumbnailInterface.ThumbnailBase)(objForm))
        Return True
    End Function

    ''' <summary>A click on a control that has no PerformClick, as its own Click handlers get it.</summary>
    Private Sub Click(ByVal objControl As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(objControl, {EventArgs.Empty})
    End Sub

    ''' <summary>A button of the main window's toolbar, by its tooltip.</summary>
    Private Function ToolButton(ByVal strToolTip As String) As ToolStripItem
        For Each objStrip As ToolStrip In GlobalVars.EverestMainInst.ToolStripPanel1.Controls
            For Each objItem As ToolStripItem In objStrip.Items
                If objItem.ToolTipText = strToolTip Then Return objItem
            Next
        Next
        Return Nothing
    End Function

    Private Sub ReportInteractivity()
        Dim objInt As InteractivityModel = GlobalVars.InteractivityInst
        If objInt Is Nothing Then Exit Sub
        Report("name", objInt.InteractivityName)
        Report("folder", objInt.InteractivityFolderPath)
        Report("status", objInt.InteractivityStatus)
        Report("file", File.Exists(objInt.InteractivityPath))
        Report("dll", objInt.InteractivityDLL)
        Report("activity", File.Exists(Path.Combine(objInt.InteractivityFolderPath, "Activities", objInt.InteractivityDLL)))
        If Not REngineCustomization.Utils.gfrmInteractivityEditor Is Nothing Then Report("editorTitle", REngineCustomization.Utils.gfrmInteractivityEditor.lblInteractivityName.Text.Trim())
        Report("editorShown", GlobalVars.EverestMainInst.pnlDCContainer.Visible AndAlso Not REngineCustomization.Utils.gfrmInteractivityEditor Is Nothing AndAlso GlobalVars.EverestMainInst.pnlDCContainer.Controls.Contains(REngineCustomization.Utils.gfrmInteractivityEditor))
    End Sub

    ''' <summary>Job 1: File, New, from the media explorer.</summary>
    Private Sub NewFromExplorer()
        Using objDialogs As Dialogs = OpenMain("", AddressOf PickQuizQuestion)
            GlobalVars.EverestMainInst.mnuFromMediaExplorer.PerformClick()
            Pump(1000)
            ReportInteractivity()
            For Each strMessage As String In objDialogs.Messages
                Report("message", strMessage)
            Next
        End Using
    End Sub

    ''' <summary>In the New dialog: the first frequently used model.</summary>
    Private Function PickFrequentlyUsed(ByVal objForm As Form) As Boolean
        If Not TypeOf objForm Is CreateInteractivity Then Return False
        Report("frequent", CType(objForm, CreateInteractivity).FreqUsed1.Text)
        Click(CType(objForm, CreateInteractivity).FreqUsed1)
        Return True
    End Function

    ''' <summary>Job 2: the toolbar's New, then a frequently used model (LatestUsed as a save leaves it).</summary>
    Private Sub NewFromFrequentlyUsed()
        Using objDialogs As Dialogs = OpenMain("", AddressOf PickFrequentlyUsed)
            Call New RaptivityObjects.XmlDataObjectsFiller().AddToLatestUsedFile(Path.Combine(RaptivityObjects.Common.AllUsersIDXPath, "LatestUsed.dll"), "QuizQuestion.swf")
            ToolButton(RaptivityToolstrip.NewToolTip).PerformClick()
            Pump(1000)
            ReportInteractivity()
            For Each strMessage As String In objDialogs.Messages
                Report("message", strMessage)
            Next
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
