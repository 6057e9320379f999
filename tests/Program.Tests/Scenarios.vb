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
            If Scenarios2.Run(astrArgs(0)) Then Return 0
            If InstallScenarios.Run(astrArgs(0)) Then Return 0
            If ScenariosPublish.Run(astrArgs(0)) Then Return 0
            If MainWindowScenarios.Run(astrArgs(0)) Then Return 0
            Select Case astrArgs(0)
                Case "StartApp" : StartApp()
                Case "RecentList" : RecentList()
                Case "Explore" : Explore()
                Case "NewFromExplorer" : NewFromExplorer()
                Case "NewFromFrequentlyUsed" : NewFromFrequentlyUsed()
                Case "SaveAndSaveAs" : SaveAndSaveAs()
                Case "OpenSaved" : OpenSaved()
                Case "CloseAndDelete" : CloseAndDelete()
                Case "Customization" : Customization()
                Case "Preview" : Preview()
                Case "Publish" : Publish()
                Case "ExportImport" : ExportImport()
                Case "Settings" : Settings()
                Case "Extras" : Extras()
                Case "Registration" : Registration()
                Case "MyExample" : MyExample()
                Case "PackNotActivated" : PackNotActivated()
                Case "EmptyName" : EmptyName()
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

    Private Sub ReportAll(ByVal strKey As String, ByVal lstValues As IEnumerable(Of String))
        For Each strValue As String In lstValues
            Report(strKey, strValue)
        Next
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
            ReportAll("message", objDialogs.Messages)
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
    ''' Essential Pack, activated, at the version PackInfoXml.xml gives it), and the main window opens as PostConnectionProcessing opens it
    ''' (the install's registry values and files are in place: RunFolder.LayOut).
    ''' </summary>
    Private Function OpenMain(ByVal pstrAnswers As String, Optional ByVal pfnStep As Func(Of Form, Boolean) = Nothing, Optional ByVal pfnBeforeShow As Action = Nothing) As Dialogs
        Start().Dispose()
        REnginePermitManager.REnginePermitManager.License.getInstance().PackList = New List(Of REnginePermitManager.Pack) From {New REnginePermitManager.Pack("Essential Pack", "7.4", True, False, 0)}
        ' The explorer's data as the media explorer starts it, with its all-users folder (My
        ' Favorites, My Examples, as the install leaves them) in the laid-out one.
        RaptivityObjects.Common.LicObject = REnginePermitManager.Utils.LicenseObject
        RaptivityObjects.Common.INIObject = Utils.INIManager
        RaptivityObjects.Common.SetPathVariables()
        RaptivityObjects.Common.AllUsersIDXPath = Path.Combine(Utils.AllUsersApplicationDataPath, "Raptivity", "Interactivities", "IDX")
        RaptivityObjects.Common.AllUsersMyFavoritesXmlPath = Path.Combine(RaptivityObjects.Common.AllUsersIDXPath, "MyFavorites.dll")
        RaptivityObjects.Common.AllUsersMyExamplesXmlPath = Path.Combine(RaptivityObjects.Common.AllUsersIDXPath, "MyExamples.dll")
        Call New RaptivityObjects.XmlDataObjectsFiller().LoadMediaExplorerXML()
        If Not pfnBeforeShow Is Nothing Then pfnBeforeShow()
        Dim objDialogs As New Dialogs(pstrAnswers, pfnStep)
        GlobalVars.EverestMainInst.Show()
        Pump(1000)
        Return objDialogs
    End Function

    Private Sub Explore()
        Using objDialogs As Dialogs = OpenMain("")
            Pump(8000)
            ReportAll("message", objDialogs.Messages)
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
            ReportAll("message", objDialogs.Messages)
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
            ReportAll("message", objDialogs.Messages)
        End Using
    End Sub

    ''' <summary>The steps tried in turn on each new form, until one deals with it.</summary>
    Private Function Steps(ByVal ParamArray afnSteps() As Func(Of Form, Boolean)) As Func(Of Form, Boolean)
        Return Function(objForm) afnSteps.Any(Function(fnStep) fnStep(objForm))
    End Function

    ''' <summary>In a file dialog (Mono's): types the paths given ("{ext}": the interactivity file extension), one per dialog, and presses Save or Open ("{cancel}": Cancel).</summary>
    Private Function FileDialog(ByVal ParamArray astrPaths() As String) As Func(Of Form, Boolean)
        Dim objPaths As New Queue(Of String)(astrPaths)
        Return Function(objForm)
                   If Not objForm.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm" OrElse objPaths.Count = 0 Then Return False
                   Report("fileDialog", objForm.Text)
                   Dim strPath As String = objPaths.Dequeue()
                   If strPath = "{cancel}" Then
                       objForm.Controls.OfType(Of Button)().First(Function(b) b.Text = "Cancel").PerformClick()
                       Return True
                   End If
                   objForm.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = strPath.Replace("{ext}", Utils.INIManager.FileExtension)
                   objForm.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
                   ' A name the dialog itself does not take (blank) leaves it open for the next path.
                   Return Not objForm.Visible
               End Function
    End Function

    ''' <summary>A folder for the interactivities a scenario saves.</summary>
    Private ReadOnly Property WorkFolder() As String
        Get
            Return Path.Combine(RunFolder.Folder, "Work")
        End Get
    End Property

    ''' <summary>New from the media explorer (job 1), as the jobs on an open interactivity start.</summary>
    Private Function NewQuiz(ByVal pstrAnswers As String, ByVal ParamArray afnSteps() As Func(Of Form, Boolean)) As Dialogs
        Dim objDialogs As Dialogs = OpenMain(pstrAnswers, Steps(New Func(Of Form, Boolean)() {AddressOf PickQuizQuestion}.Concat(afnSteps).ToArray()))
        GlobalVars.EverestMainInst.mnuFromMediaExplorer.PerformClick()
        Pump(500)
        Return objDialogs
    End Function

    ''' <summary>Job 4: Save (the untitled one goes to Save As), Save again, Save As another name.</summary>
    Private Sub SaveAndSaveAs()
        If Directory.Exists(WorkFolder) Then Directory.Delete(WorkFolder, True)
        Directory.CreateDirectory(WorkFolder)
        Using objDialogs As Dialogs = NewQuiz("Yes*", FileDialog(Path.Combine(WorkFolder, "Quiz1"), Path.Combine(WorkFolder, "venus.png"), Path.Combine(WorkFolder, "Quiz2"), Path.Combine(WorkFolder, "jupiter.png")), AddressOf BrowseAndInsert)
            GlobalVars.EverestMainInst.mnuSave.PerformClick()
            Pump(500)
            ReportInteractivity()
            Dim strFile As String = Path.Combine(WorkFolder, "Quiz1", "Activities", "Quiz1.dat")
            Report("savedEncrypted", File.Exists(strFile) AndAlso Not File.ReadAllText(strFile).TrimStart().StartsWith("<"))
            Report("latestUsed", File.ReadAllText(Path.Combine(RaptivityObjects.Common.AllUsersIDXPath, "LatestUsed.dll")).Contains("QuizQuestion.swf"))
            Report("usageFile", File.ReadAllText(Path.Combine(Utils.AllUsersApplicationDataPath, "Raptivity", "UserIMDetails.dll")).Contains("QuizQuestion.swf"))
            GlobalVars.InteractivityManagerInst.GetRecentInteractivities()
            Report("recent", String.Join("|", GlobalVars.InteractivityManagerInst.RecentInteractivityPathList.Cast(Of String)().Select(Function(p) Utils.ParseFileName(p))))
            ApplyGlobalSettings()
            InsertPicture("venus.png")
            GlobalVars.EverestMainInst.mnuSave.PerformClick()
            Pump(500)
            Report("savedAgain", GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved)
            ' An edit not saved, then Save As of the saved one.
            MainWindowScenarios.TypeIn(MainWindowScenarios.EditorAttribute("Question Text").mtxtTextBox, "Which planet has rings?")
            GlobalVars.EverestMainInst.mnuSaveas.PerformClick()
            Pump(500)
            Report("savedAs", File.Exists(Path.Combine(WorkFolder, "Quiz2", "Quiz2" & Utils.INIManager.FileExtension)))
            Report("editIn", String.Join(" ", {"Quiz1", "Quiz2"}.Where(Function(n) File.ReadAllText(Path.Combine(WorkFolder, n, "Activities", n & ".xml")).Contains("Which planet has rings?"))))
            Report("previewAfterSaveAs", MainWindowScenarios.OnScreen(GlobalVars.EverestMainInst.btnPreviewGlass))
            ApplyGlobalSettings()
            InsertPicture("jupiter.png")
            ReportInteractivity()
            ReportAll("message", objDialogs.Messages)
        End Using
    End Sub

    ''' <summary>The editor's Global Settings, Apply Global Settings (Yes): whether the editor made anew shows the edit "Which planet has rings?".</summary>
    Private Sub ApplyGlobalSettings()
        CType(EditorToolStrip().Items("tlbGlobalSettings"), ToolStripSplitButton).DropDownItems("mnuApplyGlobalSettings").PerformClick()
        Pump(500)
        Report("ringsAfterApply", MainWindowScenarios.EditorAttribute("Question Text").AttributeValue.Contains("rings"))
    End Sub

    ''' <summary>The media dialog: Browse (the file dialog's next path), Insert.</summary>
    Private Function BrowseAndInsert(ByVal objForm As Form) As Boolean
        If Not objForm.Name = "frmObjectAttachment" Then Return False
        CType(objForm.Controls.Find("CmdBrowse", True).Single(), Button).PerformClick()
        CType(objForm.Controls.Find("CmdOk", True).Single(), Button).PerformClick()
        Return True
    End Function

    ''' <summary>A picture in the work folder, inserted by the Question Image "..." of the editor's Question screen; the interactivities whose Pics then hold it.</summary>
    Private Sub InsertPicture(ByVal strName As String)
        Using objPicture As New Drawing.Bitmap(20, 10)
            objPicture.Save(Path.Combine(WorkFolder, strName), Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim tvwTree As TreeView = REngineCustomization.Utils.gfrmInteractivityEditor.tvwInputTree
        tvwTree.SelectedNode = tvwTree.Nodes(0).Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "Question")
        MainWindowScenarios.EditorAttribute("Question Image").mcmdButton.PerformClick()
        Pump(500)
        Report("pictureIn", strName & ":" & String.Join(" ", {"Quiz1", "Quiz2"}.Where(Function(n) File.Exists(Path.Combine(WorkFolder, n, "Pics", strName)))))
    End Sub

    ''' <summary>A new work folder.</summary>
    Private Sub ClearWorkFolder()
        If Directory.Exists(WorkFolder) Then Directory.Delete(WorkFolder, True)
        Directory.CreateDirectory(WorkFolder)
    End Sub

    Private Function EditorTitle() As String
        If GlobalVars.EverestMainInst.pnlDCContainer.Visible AndAlso Not REngineCustomization.Utils.gfrmInteractivityEditor Is Nothing AndAlso GlobalVars.EverestMainInst.pnlDCContainer.Controls.Contains(REngineCustomization.Utils.gfrmInteractivityEditor) Then
            Return REngineCustomization.Utils.gfrmInteractivityEditor.lblInteractivityName.Text.Trim()
        End If
        Return "(none)"
    End Function

    ''' <summary>Job 3: Open from the file dialog and from the recent list; files that are not interactivities.</summary>
    Private Sub OpenSaved()
        ClearWorkFolder()
        Using objDialogs As Dialogs = NewQuiz("Yes*", FileDialog(Path.Combine(WorkFolder, "Quiz1"), Path.Combine(WorkFolder, "Quiz1", "Quiz1{ext}"), Path.Combine(WorkFolder, "notes.txt"), Path.Combine(WorkFolder, "Broken", "Broken{ext}")))
            File.WriteAllText(Path.Combine(WorkFolder, "notes.txt"), "not an interactivity")
            Directory.CreateDirectory(Path.Combine(WorkFolder, "Broken"))
            File.WriteAllText(Path.Combine(WorkFolder, "Broken", "Broken" & Utils.INIManager.FileExtension), "not an interactivity")
            GlobalVars.EverestMainInst.mnuSave.PerformClick()
            Pump(500)
            GlobalVars.EverestMainInst.mnuClose.PerformClick()
            Pump(500)
            Report("afterClose", EditorTitle())
            GlobalVars.EverestMainInst.mnuOpen.PerformClick()
            Pump(500)
            Report("opened", EditorTitle())
            Report("openedStatus", GlobalVars.InteractivityInst.InteractivityStatus)
            GlobalVars.EverestMainInst.mnuClose.PerformClick()
            Pump(500)
            Report("recentItems", String.Join("|", GlobalVars.EverestMainInst.mnuRecentFile.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) Utils.ParseFileName(i.Text))))
            GlobalVars.EverestMainInst.mnuRecentFile.DropDownItems(0).PerformClick()
            Pump(500)
            Report("openedFromRecent", EditorTitle())
            GlobalVars.EverestMainInst.mnuClose.PerformClick()
            Pump(500)
            Dim intBefore As Integer = objDialogs.Messages.Count
            GlobalVars.EverestMainInst.mnuOpen.PerformClick()
            Pump(500)
            GlobalVars.EverestMainInst.mnuOpen.PerformClick()
            Pump(500)
            ReportAll("refusal", objDialogs.Messages.Skip(intBefore))
            Report("afterRefusals", EditorTitle())
            ReportAll("message", objDialogs.Messages.Take(intBefore))
        End Using
    End Sub

    ''' <summary>Job 5: Close of an untitled one (its changes not saved), Delete of a saved one and of an untitled one; the start page after each.</summary>
    Private Sub CloseAndDelete()
        ClearWorkFolder()
        ' With the licence file, for the start page that Delete brings back.
        Using objDialogs As Dialogs = OpenMain("No*", Steps(AddressOf PickQuizQuestion, FileDialog(Path.Combine(WorkFolder, "Quiz1"))), AddressOf MainWindowScenarios.WriteLicence)
            GlobalVars.EverestMainInst.mnuFromMediaExplorer.PerformClick()
            Pump(500)
            Dim strUntitled As String = GlobalVars.InteractivityInst.InteractivityFolderPath
            GlobalVars.EverestMainInst.mnuClose.PerformClick()
            Pump(500)
            Report("closedUntitled", EditorTitle())
            Report("untitledKept", Directory.Exists(strUntitled))
            ReportAll("closeMessage", objDialogs.Messages)
            objDialogs.Messages.Clear()
            objDialogs.DefaultAnswer = "Yes"
            GlobalVars.EverestMainInst.mnuFromMediaExplorer.PerformClick()
            Pump(500)
            GlobalVars.EverestMainInst.mnuSave.PerformClick()
            Pump(500)
            Report("saved", Directory.Exists(Path.Combine(WorkFolder, "Quiz1", "Activities")))
            ' Delete is offered for an opened interactivity (Save As of an untitled one leaves it off).
            GlobalVars.EverestMainInst.mnuClose.PerformClick()
            Pump(500)
            GlobalVars.EverestMainInst.mnuRecentFile.DropDownItems(0).PerformClick()
            Pump(500)
            objDialogs.Messages.Clear()
            MainWindowScenarios.ClickMenu(GlobalVars.EverestMainInst.mnuEdit, GlobalVars.EverestMainInst.mnuDelete)
            Pump(500)
            Report("deleted", Not Directory.Exists(Path.Combine(WorkFolder, "Quiz1")))
            Report("afterDelete", EditorTitle() & " " & MainWindowScenarios.StartPageShown())
            ReportAll("deleteMessage", objDialogs.Messages)
            ' An untitled one: Delete discards it.
            GlobalVars.EverestMainInst.mnuFromMediaExplorer.PerformClick()
            Pump(500)
            MainWindowScenarios.ClickMenu(GlobalVars.EverestMainInst.mnuEdit, GlobalVars.EverestMainInst.mnuDelete)
            Report("afterDeleteUntitled", EditorTitle() & " " & MainWindowScenarios.StartPageShown())
        End Using
    End Sub

    ''' <summary>In the express wizard: its title and the question it starts from, then another question and Finish.</summary>
    Private Function FinishWizard(ByVal objForm As Form) As Boolean
        If Not TypeOf objForm Is REngineCustomization.frmInteractionWizard Then Return False
        Report("wizard", objForm.Text)
        Dim objText As Control = objForm.Controls.Cast(Of Control)().SelectMany(Function(c) c.Controls.Cast(Of Control)()).First(Function(c) c.Name.EndsWith(".a:Question Text"))
        Report("wizardQuestion", objText.Text)
        MainWindowScenarios.TypeIn(objText, "Which moon is the largest?")
        Find(Of Button)(objForm, "&Finish").PerformClick()
        Return True
    End Function

    ''' <summary>
    ''' Job 6: Detailed customization (the editor) and Wizard-based customization (the wizard) of the
    ''' saved interactivity, from the buttons below it: a question typed in the editor, the wizard,
    ''' Finish, the editor's question, then Close.
    ''' </summary>
    Private Sub Customization()
        ClearWorkFolder()
        ' With the licence file, for the start page that Close brings back.
        Using objDialogs As Dialogs = OpenMain("Yes*", Steps(AddressOf PickQuizQuestion, FileDialog(Path.Combine(WorkFolder, "Quiz1")), AddressOf FinishWizard), AddressOf MainWindowScenarios.WriteLicence)
            GlobalVars.EverestMainInst.mnuFromMediaExplorer.PerformClick()
            Pump(500)
            GlobalVars.EverestMainInst.mnuSave.PerformClick()
            Pump(500)
            Dim objEditor As Form = REngineCustomization.Utils.gfrmInteractivityEditor
            MainWindowScenarios.ClickOnScreen(" &Detailed Customization")
            Pump(500)
            Report("detailed", EditorTitle() & " " & (Not REngineCustomization.Utils.gfrmInteractivityEditor Is objEditor))
            MainWindowScenarios.TypeIn(MainWindowScenarios.EditorAttribute("Question Text").mtxtTextBox, "Which planet has rings?")
            MainWindowScenarios.ClickOnScreen("&Wizard-based Customization")
            Pump(500)
            Report("afterWizard", EditorTitle() & " " & MainWindowScenarios.EditorAttribute("Question Text").mtxtTextBox.Text)
            ReportAll("message", objDialogs.Messages)
            objDialogs.Messages.Clear()
            MainWindowScenarios.ClickMenu(GlobalVars.EverestMainInst.mnuFile, GlobalVars.EverestMainInst.mnuClose)
            Report("closed", EditorTitle() & " " & MainWindowScenarios.StartPageShown())
            ReportAll("closeMessage", objDialogs.Messages)
            Report("saved", File.ReadAllText(Path.Combine(WorkFolder, "Quiz1", "Activities", "Quiz1.xml")).Contains("Which moon is the largest?"))
        End Using
    End Sub

    ''' <summary>In the preview window: the page its browser shows, then Close.</summary>
    Private Function ClosePreview(ByVal objForm As Form) As Boolean
        If Not TypeOf objForm Is PublishHandler Then Return False
        Dim objBrowser As AxSHDocVw.AxWebBrowser = CType(objForm, PublishHandler).WebBrowserPreview
        Report("previewShown", objBrowser.Visible & " " & objBrowser.LocationURL)
        Report("previewTitle", objBrowser.Document.title)
        CType(objForm, PublishHandler).btnClose.PerformClick()
        Return True
    End Function

    ''' <summary>Job 7: Preview (the button below the interactivity) writes the preview page and shows it in the preview window.</summary>
    Private Sub Preview()
        Using objDialogs As Dialogs = NewQuiz("Yes*", AddressOf ClosePreview)
            MainWindowScenarios.ClickOnScreen("&Preview")
            Pump(500)
            Dim strPage As String = GlobalVars.InteractivityInst.PreviewedOutput
            Report("page", Utils.ParseFileName(strPage))
            Report("pageWritten", File.Exists(strPage) AndAlso File.ReadAllText(strPage).Contains("Untitled1.js"))
            Report("afterPreview", EditorTitle())
            ReportAll("message", objDialogs.Messages)
        End Using
    End Sub

    ''' <summary>The publish chooser: Flash. The publisher: its tabs and the output type, then Publish.</summary>
    Private Function PublishSteps(ByVal objForm As Form) As Boolean
        If TypeOf objForm Is frmPublish Then
            Report("chooser", CType(objForm, frmPublish).rbt_Flash.Enabled & " " & CType(objForm, frmPublish).rbt_HTML5.Enabled)
            CType(objForm, frmPublish).rbt_Flash.PerformClick()
            objForm.Close()
            Return True
        ElseIf TypeOf objForm Is frmIntPublisher Then
            Dim objPublisher As frmIntPublisher = CType(objForm, frmIntPublisher)
            Report("publisher", objPublisher.lblTitle.Text)
            ' The plug-ins (Publish\*.dll, as the manifest lists them) load into a tab control the form keeps unshown.
            Dim objTabs As TabControl = CType(GetType(frmIntPublisher).GetField("_tabcntrl", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(objPublisher), TabControl)
            Report("tabs", String.Join("|", objTabs.TabPages.Cast(Of TabPage)().Select(Function(p) p.Text & ":" & p.Controls(0).GetType().Name)))
            Report("sendTo", objPublisher.txtSendtopathDisplay.Text)
            Report("outputType", If(objPublisher.cmbPublishType.SelectedItem, "").ToString())
            objPublisher.cmdPublish.PerformClick()
            Return True
        ElseIf TypeOf objForm Is PublishHandler Then
            Report("published", Utils.ParseFileName(CType(objForm, PublishHandler).WebBrowserPreview.LocationURL) & " " & File.Exists(CType(objForm, PublishHandler).FilePath))
            CType(objForm, PublishHandler).btnClose.PerformClick()
            Return True
        End If
        Return False
    End Function

    ''' <summary>Job 8: Publish from the toolbar (the chooser, then Flash) and from the menu (HTML5).</summary>
    Private Sub Publish()
        ClearWorkFolder()
        Using objDialogs As Dialogs = NewQuiz("Yes*", FileDialog(Path.Combine(WorkFolder, "Quiz1")), AddressOf PublishSteps)
            GlobalVars.EverestMainInst.mnuSave.PerformClick()
            Pump(500)
            ToolButton(Utils.GetString("ToolstripPublish")).PerformClick()
            Pump(500)
            GlobalVars.EverestMainInst.mnuFlashPublish.PerformClick()
            Pump(500)
            Report("publishFolders", String.Join("|", Directory.GetDirectories(Path.Combine(WorkFolder, "Quiz1")).Select(Function(d) Path.GetFileName(d)).Where(Function(d) d.StartsWith("Publish"))))
            ReportAll("message", objDialogs.Messages)
        End Using
    End Sub

    ''' <summary>Reports each other dialog that opens (its type and title) and closes it.</summary>
    Private Function ReportAndClose(ByVal objForm As Form) As Boolean
        If Not objForm.Modal Then Return False
        Report("form", objForm.GetType().Name & ": " & objForm.Text)
        ' The export's progress window closes itself when the workbook is written.
        If Not TypeOf objForm Is REngineCustomization.frmExport Then objForm.Close()
        Return True
    End Function

    ''' <summary>Job 9: Export to XML and to XLS, Import of the XML with a value changed.</summary>
    Private Sub ExportImport()
        ClearWorkFolder()
        Dim strXml As String = Path.Combine(WorkFolder, "Quiz1Export.xml")
        Using objDialogs As Dialogs = NewQuiz("Yes*", FileDialog(Path.Combine(WorkFolder, "Quiz1"), strXml, Path.Combine(WorkFolder, "Quiz1Export.xls"), strXml), AddressOf ReportAndClose)
            GlobalVars.EverestMainInst.mnuSave.PerformClick()
            Pump(500)
            Report("exportEnabled", GlobalVars.EverestMainInst.mnuExport.Enabled & " " & GlobalVars.EverestMainInst.mnuImport.Enabled)
            GlobalVars.EverestMainInst.ExportAsXMLToolStripMenuItem.PerformClick()
            Pump(500)
            Report("xml", File.Exists(strXml))
            GlobalVars.EverestMainInst.ExportAsExcelWorkBookXLSToolStripMenuItem.PerformClick()
            Pump(500)
            Report("xls", File.Exists(Path.Combine(WorkFolder, "Quiz1Export.xls")))
            ReportAll("message", objDialogs.Messages)
            ' Import: the exported file with the question changed, then a save.
            Dim strText As String = File.ReadAllText(strXml)
            Report("exported", strText.Contains("Which planet is known as the red planet?"))
            File.WriteAllText(strXml, strText.Replace("Which planet is known as the red planet?", "Imported question"))
            objDialogs.Messages.Clear()
            GlobalVars.EverestMainInst.mnuImport.PerformClick()
            Pump(500)
            Report("afterImport", EditorTitle())
            GlobalVars.EverestMainInst.mnuSave.PerformClick()
            Pump(500)
            Dim objDecrypt As New FusionCryptoLayer.FusionCryptography
            Report("imported", objDecrypt.DecryptIDX(Path.Combine(WorkFolder, "Quiz1", "Activities", "Quiz1.dat")).Contains("Imported question"))
            ReportAll("importMessage", objDialogs.Messages)
        End Using
    End Sub

    ''' <summary>A control of a form by its name.</summary>
    Private Function Named(Of T As Control)(ByVal objForm As Control, ByVal strName As String) As T
        Return CType(objForm.Controls.Find(strName, True)(0), T)
    End Function

    ''' <summary>Text font settings: another font, its second name and size, then OK.</summary>
    Private Function PickFont(ByVal objForm As Form) As Boolean
        If Not TypeOf objForm Is REngineCustomization.TextFontSettings Then Return False
        Named(Of CheckBox)(objForm, "chkOther").Checked = True
        Dim objNames As ComboBox = Named(Of ComboBox)(objForm, "cboOtherFontName")
        objNames.SelectedIndex = Math.Min(1, objNames.Items.Count - 1)
        Named(Of ComboBox)(objForm, "cboOtherFontSize").SelectedItem = "14"
        Report("fontPicked", objNames.SelectedItem)
        Named(Of Button)(objForm, "btnOK").PerformClick()
        Return True
    End Function

    ''' <summary>The editor's toolbar.</summary>
    Private Function EditorToolStrip() As ToolStrip
        Return Named(Of ToolStrip)(REngineCustomization.Utils.gfrmInteractivityEditor, "tlbMain")
    End Function

    ''' <summary>Target View Size: heights typed, each with Enter (0 is refused), the width follows the proportions; OK.</summary>
    Private Function EnterViewSize(ByVal objForm As Form) As Boolean
        If Not TypeOf objForm Is REngineCustomization.frmInteractivitySettings Then Return False
        Dim txtHeight As TextBox = Named(Of TextBox)(objForm, "txtViewHeight")
        For Each strHeight As String In {"0", "200", "400"}
            txtHeight.Text = strHeight
            GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(txtHeight, {New KeyPressEventArgs(ChrW(13))})
        Next
        Report("stageWidth", Named(Of TextBox)(objForm, "txtViewWidth").Text)
        Named(Of RaptivityButton.VistaButton)(objForm, "btnOkNew").PerformClick()
        Return True
    End Function

    ''' <summary>The view settings: the default size, then close.</summary>
    Private Function PickDefaultView(ByVal objForm As Form) As Boolean
        If Not TypeOf objForm Is MenuViewForm Then Return False
        CType(objForm, MenuViewForm).DefaultView.PerformClick()
        objForm.Close()
        Return True
    End Function

    ''' <summary>Job 10: the stage size, the text font settings and the view settings.</summary>
    Private Sub Settings()
        ClearWorkFolder()
        Using objDialogs As Dialogs = NewQuiz("Yes*", FileDialog(Path.Combine(WorkFolder, "Quiz1")), AddressOf EnterViewSize, AddressOf PickFont, AddressOf PickDefaultView, AddressOf ReportAndClose)
            GlobalVars.EverestMainInst.mnuSave.PerformClick()
            Pump(500)
            ' The stage size: the editor's size button (Target View Size), then a save.
            EditorToolStrip().Items("lblViewSize").PerformClick()
            Pump(500)
            GlobalVars.EverestMainInst.mnuSave.PerformClick()
            Pump(500)
            Dim objSmall As New Xml.XmlDocument
            objSmall.Load(Path.Combine(WorkFolder, "Quiz1", "Activities", "Quiz1.xml"))
            Report("stageSaved", objSmall.DocumentElement.Attributes("width").Value & "x" & objSmall.DocumentElement.Attributes("height").Value)
            objSmall.Load(Path.Combine(WorkFolder, "Quiz1", "Quiz1" & Utils.INIManager.FileExtension))
            Report("stageSavedInt", objSmall.SelectSingleNode("//Settings/@width").Value & "x" & objSmall.SelectSingleNode("//Settings/@height").Value)
            ' Opened again, the interactivity has that size.
            GlobalVars.EverestMainInst.mnuClose.PerformClick()
            Pump(500)
            GlobalVars.EverestMainInst.mnuRecentFile.DropDownItems(0).PerformClick()
            Pump(500)
            Report("stageOpened", EditorToolStrip().Items("lblViewSize").Text)
            ' The text font settings apply to the interactivities customized from now on.
            GlobalVars.EverestMainInst.mnuFontSettings.PerformClick()
            Pump(500)
            Report("font", GlobalVars.EverestMainInst.TextFontName & " " & GlobalVars.EverestMainInst.TextFontSize)
            Report("fontSaved", File.ReadAllText(Path.Combine(RunFolder.Folder, Utils.INIManager.ConfigFileName)).Contains(GlobalVars.EverestMainInst.TextFontName))
            ' The view settings: the toolbar's View.
            ToolButton(Utils.GetString("ToolstripView")).PerformClick()
            Pump(500)
            Report("view", REngineCustomization.Utils.DefaultViewRadioButton.Checked & " " & REngineCustomization.Utils.FittoViewRadioButton.Checked)
            ReportAll("message", objDialogs.Messages)
        End Using
    End Sub

    ''' <summary>The server settings: an address, then OK.</summary>
    Private Function EnterServer(ByVal objForm As Form) As Boolean
        If Not TypeOf objForm Is frmServersSettings Then Return False
        CType(objForm, frmServersSettings).txtServerIPAddress.Text = "127.0.0.1"
        CType(objForm, frmServersSettings).CmdOk.PerformClick()
        Return True
    End Function

    ''' <summary>
    ''' Job 11: with a licence file of the network edition and the Essential Pack in its last
    ''' extended days, the main window shows the new updates panel and the expiry notice and offers
    ''' the server settings; About, the TPI document and the search box.
    ''' </summary>
    Private Sub Extras()
        Using objDialogs As Dialogs = OpenMain("OK*", Steps(AddressOf EnterServer, AddressOf ReportAndClose), Sub()
                                                                                                         Dim objLicence = REnginePermitManager.REnginePermitManager.License.getInstance()
                                                                                                         Call New FusionCryptoLayer.FusionCryptography().EncryptLicense("<LICENSE><LINFO mode=""NetworkEdition"" userRegistration=""True""><SerialKey>TEST-0000-0000</SerialKey></LINFO></LICENSE>", Utils.LicenceFilePath)
                                                                                                         objLicence.ReloadLicenceData()
                                                                                                         objLicence.PackList = New List(Of REnginePermitManager.Pack) From {New REnginePermitManager.Pack("Essential Pack", "7.0", True, True, 5)}
                                                                                                     End Sub)
            Report("updates", GlobalVars.EverestMainInst.pnlUpdateScreen.Controls.OfType(Of NewUpdatesScreen)().Any())
            Report("expiry", GlobalVars.EverestMainInst.Controls.OfType(Of ExpiryNotification)().Any())
            Report("serverMenu", GlobalVars.EverestMainInst.mnuServerSettings.Available)
            GlobalVars.EverestMainInst.mnuServerSettings.PerformClick()
            Pump(500)
            Dim objServer As New ServerSettings With {.ServerXml = Path.Combine(Utils.AllUsersApplicationDataPath, Utils.INIManager.ApplicationName, "SeverSettings.xml")}
            Report("serverSaved", objServer.ParseServerXML() AndAlso objServer.IPAddress = "127.0.0.1")
            GlobalVars.EverestMainInst.mnuAbout.PerformClick()
            Pump(500)
            Report("tpi", File.Exists(Path.Combine(RunFolder.Folder, "Help", "ThirdPartyIntegration.html")))
            GlobalVars.EverestMainInst.mnuContextIndex.PerformClick()
            Pump(500)
            Report("help", GlobalVars.ApplicationControllerInst.HelpFile)
            GlobalVars.EverestMainInst.txtSearchbox.Text = "quiz"
            GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(GlobalVars.EverestMainInst.txtSearchbox, {New KeyEventArgs(Keys.Enter)})
            Pump(500)
            Dim objSearch As frmSearchForm = Application.OpenForms.OfType(Of frmSearchForm)().FirstOrDefault(Function(f) f.Visible)
            Report("search", If(objSearch Is Nothing, "(none)", objSearch.SearchString))
            ReportAll("message", objDialogs.Messages)
        End Using
    End Sub

    ''' <summary>Runs the stand-in server (stubs/StandInServer) on the run folder's settings.</summary>
    Private Function StartServer() As Process
        Dim objInfo As New ProcessStartInfo("mono", """" & Path.Combine(RunFolder.Folder, "StandInServer.exe") & """ """ & Path.Combine(RunFolder.Folder, "resources.xml") & """")
        objInfo.UseShellExecute = False
        objInfo.RedirectStandardOutput = True
        Dim objServer As Process = Process.Start(objInfo)
        Report("server", objServer.StandardOutput.ReadLine())
        Return objServer
    End Function

    ''' <summary>Stops the stand-in server and reports the requests it got.</summary>
    Private Sub StopServer(ByVal objServer As Process)
        objServer.Kill()
        For Each strLine As String In objServer.StandardOutput.ReadToEnd().Split(ControlChars.Lf)
            If strLine.StartsWith("request ") Then Report("request", strLine.Substring(8).Trim())
        Next
    End Sub

    ''' <summary>The registration form filled in and sent; the main window it then opens is closed.</summary>
    Private Function RegisterUser(ByVal objForm As Form) As Boolean
        If TypeOf objForm Is frmUserRegistration Then
            Dim objRegistration As frmUserRegistration = CType(objForm, frmUserRegistration)
            objRegistration.txtUserName.Text = "Test User"
            objRegistration.txtUserEmail.Text = "test.user@example.org"
            objRegistration.txtOrganization.Text = "Tests"
            objRegistration.cmbCountry.SelectedItem = "France"
            objRegistration.btnRegisterNow.PerformClick()
            Return True
        ElseIf TypeOf objForm Is EverestMain AndAlso objForm.Modal Then
            Report("mainAfterRegistration", True)
            objForm.Close()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Job 11, user registration: a licence not yet registered opens the registration form as
    ''' PostConnectionProcessing does; it is sent to the stand-in server, and the licence is marked.
    ''' </summary>
    Private Sub Registration()
        Start().Dispose()
        Call New FusionCryptoLayer.FusionCryptography().EncryptLicense("<LICENSE><LINFO mode=""Trial"" userRegistration=""False""><SerialKey>TEST-0000-0000</SerialKey></LINFO></LICENSE>", Utils.LicenceFilePath)
        ' As PostConnectionProcessing reads them from the licence before it opens the form.
        Utils.serialKey = "TEST-0000-0000"
        Utils.licenseMode = "Trial"
        Dim objServer As Process = StartServer()
        Using objDialogs As New Dialogs("OK*", AddressOf RegisterUser)
            Everest.My.MyProject.Forms.frmUserRegistration.ShowDialog()
            Report("registered", Utils.LoadLicenseXML(Utils.LicenceFilePath).SelectSingleNode("//LINFO").Attributes("userRegistration").Value)
            ReportAll("message", objDialogs.Messages)
        End Using
        StopServer(objServer)
    End Sub

    ''' <summary>The name of a new My Example, then OK.</summary>
    Private Function NameExample(ByVal objForm As Form) As Boolean
        If Not TypeOf objForm Is REngineCustomization.frmFilenameForMyExample Then Return False
        Named(Of TextBox)(objForm, "txtFilename").Text = "MyQuiz"
        Named(Of Button)(objForm, "cmdOk").PerformClick()
        Return True
    End Function

    ''' <summary>
    ''' Job 12: the toolbar's Save as My Template keeps the open interactivity as an example of My
    ''' Examples; New from a CIM file opens the explorer of CIM files.
    ''' </summary>
    Private Sub MyExample()
        Using objDialogs As Dialogs = NewQuiz("No*", AddressOf NameExample, AddressOf ReportAndClose)
            ToolButton(Utils.GetString("ToolstripSaveExm")).PerformClick()
            Pump(500)
            Dim strExamples As String = Path.Combine(Utils.AllUsersApplicationDataPath, "Raptivity", "Interactivities", "IDX")
            Report("exampleFile", File.Exists(Path.Combine(strExamples, "MyExamples", "MyQuiz", "MyQuiz.dll")))
            Report("exampleListed", File.ReadAllText(REngineCustomization.Utils.mstrMyExampleXMLPath).Contains("name=""MyQuiz"""))
            GlobalVars.EverestMainInst.mnuFromCIM.PerformClick()
            Pump(500)
            ReportAll("message", objDialogs.Messages)
        End Using
    End Sub

    ''' <summary>Error path of job 1: the Essential Pack installed but not activated.</summary>
    Private Sub PackNotActivated()
        Using objDialogs As Dialogs = OpenMain("OK*", AddressOf PickQuizQuestion, Sub() REnginePermitManager.REnginePermitManager.License.getInstance().PackList = New List(Of REnginePermitManager.Pack) From {New REnginePermitManager.Pack("Essential Pack", "7.0", False, False, 0)})
            GlobalVars.EverestMainInst.mnuFromMediaExplorer.PerformClick()
            Pump(1000)
            Report("editor", EditorTitle())
            Report("untitled", Directory.Exists(Path.Combine(Utils.AllUsersApplicationDataPath, "Raptivity", "temp", "Untitled1")))
            ReportAll("message", objDialogs.Messages)
        End Using
    End Sub

    ''' <summary>
    ''' Error path of job 4: in Save As a blank name is not taken (the dialog stays open) and a name
    ''' the program refuses is asked again; then Cancel, and the interactivity stays untitled.
    ''' </summary>
    Private Sub EmptyName()
        ClearWorkFolder()
        Using objDialogs As Dialogs = NewQuiz("OK*", FileDialog(Path.Combine(WorkFolder, "   "), Path.Combine(WorkFolder, "Quiz(1)"), "{cancel}"))
            GlobalVars.EverestMainInst.mnuSave.PerformClick()
            Pump(500)
            Report("status", GlobalVars.InteractivityInst.InteractivityStatus)
            Report("workFolders", Directory.GetDirectories(WorkFolder).Length)
            Report("editor", EditorTitle())
            ReportAll("message", objDialogs.Messages)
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
        Report("removed", objManager.Remove() AndAlso objManager.OpenedInteractivitiesList.Count = 0)

        ' The untitled interactivity's working folder is discarded.
        Directory.CreateDirectory(Path.Combine(strWork, "untitled1", "Activities"))
        GlobalVars.InteractivityInst.InteractivityFolderPath = Path.Combine(strWork, "untitled1")
        Report("untitledDiscarded", objManager.RemoveUntiteled() AndAlso Not Directory.Exists(Path.Combine(strWork, "untitled1")))
    End Sub
End Module
