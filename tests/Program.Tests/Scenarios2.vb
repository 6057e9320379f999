Imports System.IO
Imports System.Reflection
Imports Everest

''' <summary>
''' More scenarios of the main window's jobs (jobs 10-14), run as those of Scenarios are,
''' with its helpers (opening the main window behind the licence check, New from the explorer, the
''' file dialogs).
''' </summary>
Public Module Scenarios2
    ''' <summary>Runs the scenario of that name; False when there is none here.</summary>
    Public Function Run(ByVal strScenario As String) As Boolean
        Select Case strScenario
            Case "Exit" : ExitApp()
            Case "UndoRedoSpell" : UndoRedoSpell()
            Case "MyExampleReplaced" : MyExampleReplaced()
            Case "NewFromCIM" : NewFromCIM()
            Case Else : Return False
        End Select
        Return True
    End Function

    ''' <summary>A helper of Scenarios, by name (optional parameters left out take their defaults).</summary>
    Friend Function Helper(ByVal strName As String, ByVal ParamArray aobjArgs() As Object) As Object
        Dim objMethod As MethodInfo = GetType(Scenarios).GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Static)
        Return objMethod.Invoke(Nothing, aobjArgs.Concat(Enumerable.Repeat(Type.Missing, objMethod.GetParameters().Length - aobjArgs.Length)).ToArray())
    End Function

    Private Sub Report(ByVal strKey As String, ByVal objValue As Object)
        Helper("Report", strKey, objValue)
    End Sub

    Private Sub Pump(ByVal intMilliseconds As Integer)
        Helper("Pump", intMilliseconds)
    End Sub

    Private Function NewQuiz(ByVal pstrAnswers As String, ByVal ParamArray afnSteps() As Func(Of Form, Boolean)) As Dialogs
        Return CType(Helper("NewQuiz", pstrAnswers, afnSteps), Dialogs)
    End Function

    ''' <summary>In a file dialog: types the paths given, one per dialog, and presses Save or Open, again on the next tick until the dialog takes it.</summary>
    Private Function FileDialog(ByVal ParamArray astrPaths() As String) As Func(Of Form, Boolean)
        Dim objPaths As New Queue(Of String)(astrPaths)
        Return Function(objForm)
                   If Not objForm.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm" OrElse objPaths.Count = 0 Then Return False
                   objForm.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = objPaths.Peek()
                   objForm.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
                   If objForm.DialogResult = DialogResult.None Then Return False
                   Report("fileDialog", objForm.Text)
                   objPaths.Dequeue()
                   Return True
               End Function
    End Function

    Private Function WorkFolder() As String
        Helper("ClearWorkFolder")
        Return Path.Combine(RunFolder.Folder, "Work")
    End Function

    Private Sub ReportMessages(ByVal objDialogs As Dialogs, ByVal strKey As String)
        For Each strMessage As String In objDialogs.Messages
            Report(strKey, strMessage)
        Next
        objDialogs.Messages.Clear()
    End Sub

    ''' <summary>Job 14: Exit with unsaved work: Cancel keeps the window; Yes saves it (Save As), deletes the temporary files and closes.</summary>
    Private Sub ExitApp()
        Dim strWork As String = WorkFolder()
        Using objDialogs As Dialogs = NewQuiz("Cancel,Yes", FileDialog(Path.Combine(strWork, "Quiz1")))
            Dim strTemp As String = Path.Combine(Utils.AllUsersApplicationDataPath, Utils.INIManager.ApplicationName, "temp")
            Report("tempMade", Directory.Exists(Path.Combine(strTemp, "Untitled1")) AndAlso Directory.Exists(REngineCustomization.Utils.mstrTempFolderPath))
            GlobalVars.EverestMainInst.mnuExit.PerformClick()
            Pump(500)
            ReportMessages(objDialogs, "cancelMessage")
            Report("afterCancel", GlobalVars.EverestMainInst.Visible)
            GlobalVars.EverestMainInst.mnuExit.PerformClick()
            Pump(500)
            ReportMessages(objDialogs, "exitMessage")
            Report("saved", File.Exists(Path.Combine(strWork, "Quiz1", "Quiz1" & Utils.INIManager.FileExtension)))
            Report("tempKept", Directory.Exists(strTemp))
            Report("editorTempKept", Directory.Exists(REngineCustomization.Utils.mstrTempFolderPath))
            Report("mainClosed", GlobalVars.EverestMainInst.IsDisposed OrElse Not GlobalVars.EverestMainInst.Visible)
        End Using
    End Sub

    ''' <summary>An attribute of the interaction open in the editor, by name.</summary>
    Private Function EditorAttribute(ByVal strName As String) As REngineCustomization.Attribute
        Dim objInteraction As Object = REngineCustomization.Utils.gfrmInteractivityEditor.InteractionInterfaceObject.InteractionObject
        Dim arrParameters() As REngineCustomization.InputParameter = objInteraction.GetType().GetMethod("GetInputParameterList", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objInteraction, Nothing)
        Return arrParameters.SelectMany(Function(p) p.GetAttributeList()).Single(Function(a) a.AttributeName = strName)
    End Function

    ''' <summary>Raises a control's event (Enter, Leave) as the user's action does.</summary>
    Private Sub Raise(ByVal objControl As Control, ByVal strEvent As String)
        GetType(Control).GetMethod("On" & strEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objControl, New Object() {EventArgs.Empty})
    End Sub

    Private Function ToolButton(ByVal strResource As String) As ToolStripItem
        Return CType(Helper("ToolButton", Utils.GetString(strResource)), ToolStripItem)
    End Function

    ''' <summary>In the spell checker: the word it shows, then Change (to the first suggestion).</summary>
    Private Function ChangeWord(ByVal objForm As Form) As Boolean
        If Not TypeOf objForm Is REngineCustomization.Spell_Checker.frmSpellChecker Then Return False
        Dim objChecker As REngineCustomization.Spell_Checker.frmSpellChecker = CType(objForm, REngineCustomization.Spell_Checker.frmSpellChecker)
        Report("misspelt", objChecker.CurrentWord)
        Report("suggestion", objChecker.Suggestions.FirstOrDefault())
        objChecker.Controls.OfType(Of Button)().First(Function(b) b.Text = "Change").PerformClick()
        Return True
    End Function

    ''' <summary>Job 13: a text typed in the editor; Undo, Redo and Spell check from the main window's toolbar.</summary>
    Private Sub UndoRedoSpell()
        Using objDialogs As Dialogs = NewQuiz("OK*", AddressOf ChangeWord)
            Dim objText As REngineCustomization.Attribute = EditorAttribute("Question Text")
            Dim strOld As String = objText.AttributeValue
            Raise(objText.mtxtTextBox, "Enter")
            objText.mtxtTextBox.Text = "Which planit has rings?"
            Raise(objText.mtxtTextBox, "Leave")
            Report("undoEnabled", ToolButton("ToolstripUndo").Enabled)
            ToolButton("ToolstripUndo").PerformClick()
            Pump(300)
            Report("undone", objText.AttributeValue = strOld AndAlso objText.mtxtTextBox.Text = strOld)
            Report("redoEnabled", ToolButton("ToolstripRedo").Enabled)
            ToolButton("ToolstripRedo").PerformClick()
            Pump(300)
            Report("redone", objText.AttributeValue)
            ToolButton("ToolstripSpellcheck").PerformClick()
            Pump(500)
            Report("spellChecked", objText.AttributeValue)
            ReportMessages(objDialogs, "message")
        End Using
    End Sub

    ''' <summary>In the name dialog of Save as My Example: the name, then OK.</summary>
    Private Function NameExample(ByVal objForm As Form) As Boolean
        If Not TypeOf objForm Is REngineCustomization.frmFilenameForMyExample Then Return False
        Report("nameDialog", objForm.Controls.Cast(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of TextBox)()).First().Text)
        objForm.Controls.Cast(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of TextBox)()).First().Text = "Example1"
        objForm.Controls.Cast(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of Button)()).First(Function(b) b.Text = "&OK" AndAlso b.Width > 0).PerformClick()
        Return True
    End Function

    ''' <summary>Job 12: Save as My Example from the toolbar, twice under one name (replaced): the example and its movie under IDX\MyExamples, listed once in My Examples.</summary>
    Private Sub MyExampleReplaced()
        Using objDialogs As Dialogs = NewQuiz("Yes*", AddressOf NameExample)
            Dim strFolder As String = Path.Combine(RaptivityObjects.Common.AllUsersIDXPath, "MyExamples", "Example1")
            If Directory.Exists(strFolder) Then Directory.Delete(strFolder, True)
            Report("offered", ToolButton("ToolstripSaveExm").Available)
            For intTime As Integer = 1 To 2
                ToolButton("ToolstripSaveExm").PerformClick()
                Pump(500)
            Next
            Report("example", File.Exists(Path.Combine(strFolder, "Example1.dll")) AndAlso File.Exists(Path.Combine(strFolder, "QuizQuestion.swf")))
            Report("listed", Text.RegularExpressions.Regex.Matches(File.ReadAllText(RaptivityObjects.Common.AllUsersMyExamplesXmlPath), "MyExamples\\Example1\\Example1\.dll").Count)
            ReportMessages(objDialogs, "message")
        End Using
    End Sub

    ''' <summary>A CIM file as the CIM builder leaves it (Quiz.cim, its Content folder with the activity, its help, the movie and the XML), made of the sample Quiz Question.</summary>
    Private Function MakeCIM(ByVal strFolder As String) As String
        Directory.CreateDirectory(Path.Combine(strFolder, "Content"))
        File.WriteAllText(Path.Combine(strFolder, "Quiz.cim"), "<CIMs><CIM name=""Quiz""><Interaction swfName=""QuizQuestion.swf"" dllName=""Quiz.dll"" height=""400"" width=""600"" /></CIM></CIMs>")
        Dim strPack As String = Path.Combine(RunFolder.Folder, "IM_Packs", "Essential Pack")
        File.Copy(Path.Combine(strPack, "Blank_IDX", "QuizQuestion.dat"), Path.Combine(strFolder, "Content", "Quiz.dll"))
        File.Copy(Path.Combine(strPack, "Flash", "QuizQuestion.swf"), Path.Combine(strFolder, "Content", "QuizQuestion.swf"))
        File.Copy(Path.Combine(strPack, "IDX", "QuizQuestion.xml"), Path.Combine(strFolder, "Content", "Quiz.dat"))
        File.WriteAllText(Path.Combine(strFolder, "Content", "Quiz.xml"), "<Interaction name=""Quiz Question"" RtoLflag=""False"" />")
        Return Path.Combine(strFolder, "Quiz.cim")
    End Function

    ''' <summary>In the My Raptivity explorer: Browse (to the CIM file), then OK. In the express wizard that follows: its title, then Finish.</summary>
    Private Function PickCIM(ByVal objForm As Form) As Boolean
        If TypeOf objForm Is MyBelrivoExplorer Then
            CType(objForm.Controls.Find("cmdBrowse", True)(0), Button).PerformClick()
            Report("cimPath", Path.GetFileName(CType(objForm, MyBelrivoExplorer).txtCIMPath.Text))
            CType(objForm.Controls.Find("cmdOk1", True)(0), Button).PerformClick()
            Return True
        ElseIf TypeOf objForm Is REngineCustomization.frmInteractionWizard Then
            Report("wizard", objForm.Text)
            CType(objForm.Controls.Find("cmdFinish", True)(0), Button).PerformClick()
            Return True
        End If
        Return False
    End Function

    ''' <summary>Job 12: New from a CIM file, from the start page's link: the My Raptivity explorer, the CIM file, the untitled interactivity made of its content.</summary>
    Private Sub NewFromCIM()
        Dim strCIM As String = MakeCIM(Path.Combine(WorkFolder(), "CIM"))
        Using objDialogs As Dialogs = CType(Helper("OpenMain", "OK*", Steps(FileDialog(strCIM), AddressOf PickCIM)), Dialogs)
            Dim objLink As LinkLabel = CType(GlobalVars.StartupViewInst.StartUpFormObject.Controls.Find("lblNewMyRaptivity", True)(0), LinkLabel)
            Report("offered", objLink.Visible)
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objLink, New Object() {New LinkLabelLinkClickedEventArgs(Nothing)})
            Pump(500)
            Dim objInt As InteractivityModel = GlobalVars.InteractivityInst
            Report("name", objInt.InteractivityName & " " & objInt.InteractivityStatus)
            Report("activity", File.Exists(Path.Combine(objInt.InteractivityFolderPath, "Activities", objInt.InteractivityDLL)) AndAlso File.Exists(Path.Combine(objInt.InteractivityFolderPath, "Activities", objInt.InteractivitySWF)))
            Report("opened", objInt.InteractivitySWF & " " & GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved)
            Report("shown", CType(GlobalVars.EverestMainInst.pnlDCContainer.Controls(0), REngineCustomization.frmInteractionEditor).lblInteractivityName.Text.Trim())
            Report("recentCIM", File.ReadAllText(Path.Combine(RunFolder.Folder, "Data", "RecentCIM.xml")).Contains("name=""Quiz"""))
            ReportMessages(objDialogs, "message")
        End Using
    End Sub

    Private Function Steps(ByVal ParamArray afnSteps() As Func(Of Form, Boolean)) As Func(Of Form, Boolean)
        Return Function(objForm) afnSteps.Any(Function(fnStep) fnStep(objForm))
    End Function
End Module
