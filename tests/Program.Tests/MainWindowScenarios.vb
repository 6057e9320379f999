Imports System.IO
Imports System.Reflection
Imports Everest

''' <summary>
''' Scenarios of the main window as a user meets it: the start page, the save prompts,
''' the recent files, the colour themes; run as those of Scenarios are, with its helpers. A control
''' is used only when it is on screen: shown, and the topmost control of the main window at its
''' centre (ClickOnScreen and ClickMenu, which Scenarios uses too).
''' </summary>
Public Module MainWindowScenarios
    ''' <summary>Runs the scenario of that name; False when there is none here.</summary>
    Public Function Run(ByVal strScenario As String) As Boolean
        Select Case strScenario
            Case "StartPage" : StartPage()
            Case "SaveQuiz" : SaveQuiz()
            Case "RecentFirst" : RecentFirst()
            Case "ColourTheme" : ColourTheme()
            Case "EditedAsks" : EditedAsks()
            Case "RecentCancelled" : RecentCancelled()
            Case "ViewTwice" : ViewTwice()
            Case "FirstNew" : FirstNew()
            Case Else : Return False
        End Select
        Return True
    End Function

    ''' <summary>A helper of Scenarios, by name (Scenarios2's way).</summary>
    Private Function Helper(ByVal strName As String, ByVal ParamArray aobjArgs() As Object) As Object
        Return Scenarios2.Helper(strName, aobjArgs)
    End Function

    Private Sub Report(ByVal strKey As String, ByVal objValue As Object)
        Helper("Report", strKey, objValue)
    End Sub

    Private Sub Pump(ByVal intMilliseconds As Integer)
        Helper("Pump", intMilliseconds)
    End Sub

    Private ReadOnly Property MainWindow() As EverestMain
        Get
            Return GlobalVars.EverestMainInst
        End Get
    End Property

    ''' <summary>True when the control is shown and is, or holds, the topmost control of the main window at its centre.</summary>
    Friend Function OnScreen(ByVal objControl As Control) As Boolean
        If objControl Is Nothing OrElse Not objControl.Visible Then Return False
        Dim ptCentre As Point = objControl.PointToScreen(New Point(objControl.Width \ 2, objControl.Height \ 2))
        Dim objAt As Control = MainWindow
        Do
            Dim objChild As Control = objAt.GetChildAtPoint(objAt.PointToClient(ptCentre), GetChildAtPointSkip.Invisible)
            If objChild Is Nothing Then Exit Do
            objAt = objChild
        Loop
        Return objAt Is objControl OrElse objControl.Contains(objAt)
    End Function

    ''' <summary>The button of that text that is on screen in the main window, or Nothing.</summary>
    Private Function OnScreenButton(ByVal strText As String, ByVal objRoot As Control) As RaptivityButton.VistaButton
        For Each objChild As Control In objRoot.Controls
            If TypeOf objChild Is RaptivityButton.VistaButton AndAlso objChild.Text = strText AndAlso OnScreen(objChild) Then Return CType(objChild, RaptivityButton.VistaButton)
            Dim objFound As RaptivityButton.VistaButton = OnScreenButton(strText, objChild)
            If Not objFound Is Nothing Then Return objFound
        Next
        Return Nothing
    End Function

    ''' <summary>Clicks the button of that text that is on screen in the main window; it throws when there is none.</summary>
    Friend Sub ClickOnScreen(ByVal strText As String)
        Dim objButton As RaptivityButton.VistaButton = OnScreenButton(strText, MainWindow)
        If objButton Is Nothing Then Throw New InvalidOperationException("No button '" & strText & "' on screen")
        objButton.PerformClick()
        Pump(500)
    End Sub

    ''' <summary>Opens the menus of the main window's menu bar along the path (a menu, then its items), each shown and enabled (or it throws), and clicks the last item.</summary>
    Friend Sub ClickMenu(ByVal ParamArray aobjPath() As ToolStripMenuItem)
        Dim objItems As ToolStripItemCollection = MainWindow.mnuMain.Items
        If Not OnScreen(MainWindow.mnuMain) Then Throw New InvalidOperationException("No menu bar on screen")
        For Each objItem As ToolStripMenuItem In aobjPath
            If Not (objItems.Contains(objItem) AndAlso objItem.Available AndAlso objItem.Enabled) Then Throw New InvalidOperationException("No menu item '" & objItem.Text & "' offered")
            If Not objItem Is aobjPath.Last() Then objItem.ShowDropDown()
            objItems = objItem.DropDownItems
        Next
        aobjPath.Last().PerformClick()
        Pump(500)
    End Sub

    ''' <summary>Clicks the main window's toolbar button of that tooltip, shown on the toolbar on screen; it throws when there is none.</summary>
    Private Sub ClickTool(ByVal strToolTip As String)
        Dim objItem As ToolStripItem = CType(Helper("ToolButton", strToolTip), ToolStripItem)
        If objItem Is Nothing OrElse Not (objItem.Available AndAlso OnScreen(objItem.Owner)) Then Throw New InvalidOperationException("No toolbar button '" & strToolTip & "' on screen")
        objItem.PerformClick()
        Pump(500)
    End Sub

    ''' <summary>
    ''' The main window behind the licence check, with the licence file that a user behind the
    ''' check has (its serial key is read when the window loads), written after the refused start.
    ''' </summary>
    Private Function OpenMain(ByVal pstrAnswers As String, ByVal pfnStep As Func(Of Form, Boolean)) As Dialogs
        Return CType(Helper("OpenMain", pstrAnswers, pfnStep, New Action(AddressOf WriteLicence)), Dialogs)
    End Function

    ''' <summary>Writes the licence file that a user behind the check has.</summary>
    Friend Sub WriteLicence()
        Call New FusionCryptoLayer.FusionCryptography().EncryptLicense("<LICENSE><LINFO mode=""Trial"" userRegistration=""True""><SerialKey>TEST-0000-0000</SerialKey></LINFO></LICENSE>", Utils.LicenceFilePath)
    End Sub

    Private Function PickQuizQuestion(ByVal objForm As Form) As Boolean
        Return CBool(Helper("PickQuizQuestion", objForm))
    End Function

    ''' <summary>A new Quiz Question from the media explorer, as the jobs on an open interactivity start (job 1).</summary>
    Private Sub NewQuiz()
        MainWindow.mnuFromMediaExplorer.PerformClick()
        Pump(500)
    End Sub

    ''' <summary>The start page (the new updates screen) as the user sees the centre of the main window.</summary>
    Friend Function StartPageShown() As Boolean
        Return OnScreen(MainWindow.pnlUpdateScreen.Controls.OfType(Of NewUpdatesScreen)().FirstOrDefault())
    End Function

    ''' <summary>
    ''' The start page shows once the main window shows, and again after a close; the update ad of
    ''' the stand-in server is read and kept.
    ''' </summary>
    Private Sub StartPage()
        Dim objServer As Process = CType(Helper("StartServer"), Process)
        ' The start page keeps the ad in the laid-out common data folder too.
        REnginePermitManager.Utils.AllUsersApplicationDataPath = Utils.AllUsersApplicationDataPath
        Using objDialogs As Dialogs = OpenMain("No*", AddressOf PickQuizQuestion)
            Report("startPage", StartPageShown())
            NewQuiz()
            Report("editor", Helper("EditorTitle"))
            ClickMenu(MainWindow.mnuFile, MainWindow.mnuClose)
            Report("afterClose", StartPageShown())
            Pump(1000)
            Dim objAd As New Xml.XmlDocument
            objAd.Load(Path.Combine(Utils.AllUsersApplicationDataPath, Utils.INIManager.ApplicationName, "UpdateAdd.xml"))
            Report("adVersion", objAd.SelectSingleNode("//Updates/@version").Value)
            Report("adShown", GlobalVars.StartupViewInst.StartUpFormObject.lblHarbingerText.Text)
        End Using
        Helper("StopServer", objServer)
    End Sub

    ''' <summary>A new Quiz Question saved as Work\Quiz1 (run by SaveEarlier); the buttons below it stay.</summary>
    Private Sub SaveQuiz()
        Dim fnFileDialog As Func(Of Form, Boolean) = CType(Helper("FileDialog", CObj(New String() {Path.Combine(RunFolder.Folder, "Work", "Quiz1")})), Func(Of Form, Boolean))
        Using objDialogs As Dialogs = OpenMain("Yes*", Function(f) PickQuizQuestion(f) OrElse fnFileDialog(f))
            NewQuiz()
            MainWindow.mnuSave.PerformClick()
            Pump(500)
            Report("previewAfterSave", OnScreen(MainWindow.btnPreviewGlass))
        End Using
    End Sub

    ''' <summary>Runs SaveQuiz in a process of its own, as an earlier session of the program; its lines are passed on.</summary>
    Private Sub SaveEarlier()
        Helper("ClearWorkFolder")
        Dim objInfo As New ProcessStartInfo("mono", """" & Path.Combine(RunFolder.Folder, "Program.Tests.exe") & """ SaveQuiz") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using objEarlier As Process = Process.Start(objInfo)
            Console.Write(objEarlier.StandardOutput.ReadToEnd())
            objEarlier.WaitForExit()
        End Using
    End Sub

    ''' <summary>
    ''' After an earlier session saved Quiz1, the first action of this one is File, Recent files,
    ''' Quiz1; a Close then asks nothing (the interactivity was just opened).
    ''' </summary>
    Private Sub RecentFirst()
        SaveEarlier()
        Using objDialogs As Dialogs = OpenMain("Cancel*", Nothing)
            Dim objRecent As ToolStripMenuItem = MainWindow.mnuRecentFile.DropDownItems.OfType(Of ToolStripMenuItem)().First(Function(i) i.Available)
            Report("recentItem", Utils.ParseFileName(objRecent.Text))
            ClickMenu(MainWindow.mnuFile, MainWindow.mnuRecentFile, objRecent)
            Report("opened", Helper("EditorTitle"))
            Helper("ReportAll", "openMessage", objDialogs.Messages)
            objDialogs.Messages.Clear()
            ClickMenu(MainWindow.mnuFile, MainWindow.mnuClose)
            Report("closed", Helper("EditorTitle"))
            Helper("ReportAll", "closeMessage", objDialogs.Messages)
        End Using
    End Sub

    ''' <summary>Quiz1 of an earlier session opened from the recent files and its question changed: Close and Exit ask to save it (Cancel).</summary>
    Private Sub EditedAsks()
        SaveEarlier()
        Using objDialogs As Dialogs = OpenMain("Cancel*", Nothing)
            ClickMenu(MainWindow.mnuFile, MainWindow.mnuRecentFile, MainWindow.mnuRecentFile.DropDownItems.OfType(Of ToolStripMenuItem)().First(Function(i) i.Available))
            TypeIn(EditorAttribute("Question Text").mtxtTextBox, "Which planet has rings?")
            ClickMenu(MainWindow.mnuFile, MainWindow.mnuClose)
            Helper("ReportAll", "closeMessage", objDialogs.Messages)
            objDialogs.Messages.Clear()
            ClickMenu(MainWindow.mnuFile, MainWindow.mnuExit)
            Helper("ReportAll", "exitMessage", objDialogs.Messages)
            Report("stillOpen", Helper("EditorTitle"))
        End Using
    End Sub

    ''' <summary>A new Quiz Question changed, then Quiz1 of an earlier session from the recent files: Cancel at the save prompt.</summary>
    Private Sub RecentCancelled()
        SaveEarlier()
        Using objDialogs As Dialogs = OpenMain("Cancel*", AddressOf PickQuizQuestion)
            NewQuiz()
            TypeIn(EditorAttribute("Question Text").mtxtTextBox, "Which planet has rings?")
            ClickMenu(MainWindow.mnuFile, MainWindow.mnuRecentFile, MainWindow.mnuRecentFile.DropDownItems.OfType(Of ToolStripMenuItem)().First(Function(i) i.Available))
            Helper("ReportAll", "openMessage", objDialogs.Messages)
            Report("stillOpen", Helper("EditorTitle"))
            Report("question", EditorAttribute("Question Text").mtxtTextBox.Text)
        End Using
    End Sub

    ''' <summary>Types the text in the box (entered, then left, as a user does).</summary>
    Friend Sub TypeIn(ByVal objBox As Control, ByVal strText As String)
        For Each strEvent As String In {"Enter", "Leave"}
            If strEvent = "Leave" Then objBox.Text = strText
            GetType(Control).GetMethod("On" & strEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objBox, New Object() {EventArgs.Empty})
        Next
    End Sub

    ''' <summary>The attribute of the interaction open in the editor, by name.</summary>
    Friend Function EditorAttribute(ByVal strName As String) As REngineCustomization.Attribute
        Dim objInteraction As Object = REngineCustomization.Utils.gfrmInteractivityEditor.InteractionInterfaceObject.InteractionObject
        Dim arrParameters() As REngineCustomization.InputParameter = objInteraction.GetType().GetMethod("GetInputParameterList", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objInteraction, Nothing)
        Return arrParameters.SelectMany(Function(p) p.GetAttributeList()).Single(Function(a) a.AttributeName = strName)
    End Function

    ''' <summary>The editor's Background Themes, on screen in its toolbar: the themes it offers, then the second one.</summary>
    Private Sub ColourTheme()
        Using objDialogs As Dialogs = OpenMain("No*", AddressOf PickQuizQuestion)
            NewQuiz()
            Dim objStrip As ToolStrip = CType(Helper("EditorToolStrip"), ToolStrip)
            Dim objThemes As ToolStripSplitButton = objStrip.Items.OfType(Of ToolStripSplitButton)().FirstOrDefault(Function(i) i.ToolTipText = "Background Themes" AndAlso i.Available)
            If objThemes Is Nothing OrElse Not OnScreen(objStrip) Then Throw New InvalidOperationException("No Background Themes on screen")
            objThemes.ShowDropDown()
            Report("themes", String.Join("|", objThemes.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text)))
            Dim strBefore As String = EditorAttribute("Background Color").AttributeValue
            objThemes.DropDownItems(1).PerformClick()
            Pump(500)
            Report("background", strBefore & " " & EditorAttribute("Background Color").AttributeValue)
            Report("feedback", EditorAttribute("Feedback Color").AttributeValue)
        End Using
    End Sub

    ''' <summary>The toolbar's View: what it shows, with the side of the editor's panel; then Default View and Left, and close.</summary>
    Private Function PickDefaultViewLeft(ByVal objForm As Form) As Boolean
        If Not TypeOf objForm Is MenuViewForm Then Return False
        Dim objView As MenuViewForm = CType(objForm, MenuViewForm)
        Report("viewShown", objView.DefaultView.Checked & " " & objView.Left.Checked & " " & REngineCustomization.Utils.DCAlignment)
        objView.DefaultView.PerformClick()
        objView.Left.PerformClick()
        objForm.Close()
        Return True
    End Function

    ''' <summary>The toolbar's Settings: what Apply Global Settings shows; then it is ticked, and close.</summary>
    Private Function TickGlobalSettings(ByVal objForm As Form) As Boolean
        If Not TypeOf objForm Is SettingsView Then Return False
        Report("globalShown", CType(objForm, SettingsView).chkGlobalSettings.Checked)
        CType(objForm, SettingsView).chkGlobalSettings.Checked = True
        objForm.Close()
        Return True
    End Function

    ''' <summary>The toolbar's View on a new interactivity: Default View and Left; then View again. Settings likewise (Apply Global Settings).</summary>
    Private Sub ViewTwice()
        Using objDialogs As Dialogs = OpenMain("No*", Function(f) PickQuizQuestion(f) OrElse PickDefaultViewLeft(f) OrElse TickGlobalSettings(f))
            NewQuiz()
            ClickTool(Utils.GetString("ToolstripView"))
            ClickTool(Utils.GetString("ToolstripView"))
            ClickTool(Utils.GetString("ToolstripSetting"))
            ClickTool(Utils.GetString("ToolstripSetting"))
        End Using
    End Sub

    ''' <summary>The toolbar's New: the frequently used models it lists (the labels shown), then close.</summary>
    Private Function ReportFrequent(ByVal objForm As Form) As Boolean
        If Not TypeOf objForm Is CreateInteractivity Then Return False
        Report("newShown", True)
        For Each objLabel As LinkLabel In CType(objForm, CreateInteractivity).recentlyUsedContainer.Controls.OfType(Of LinkLabel)().Where(Function(l) l.Visible)
            Report("frequent", objLabel.Text)
        Next
        objForm.Close()
        Return True
    End Function

    ''' <summary>The toolbar's New on a first run (the install just done).</summary>
    Private Sub FirstNew()
        Using objDialogs As Dialogs = OpenMain("No*", AddressOf ReportFrequent)
            ClickTool(RaptivityToolstrip.NewToolTip)
        End Using
    End Sub
End Module
