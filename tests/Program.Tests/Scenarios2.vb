Imports System.IO
Imports System.Reflection
Imports Everest

''' <summary>
''' More scenarios of the main window's jobs (issue 8, jobs 10-14), run as those of Scenarios are,
''' with its helpers (opening the main window behind the licence check, New from the explorer, the
''' file dialogs).
''' </summary>
Public Module Scenarios2
    ''' <summary>Runs the scenario of that name; False when there is none here.</summary>
    Public Function Run(ByVal strScenario As String) As Boolean
        Select Case strScenario
            Case "Exit" : ExitApp()
            Case "UndoRedoSpell" : UndoRedoSpell()
            Case Else : Return False
        End Select
        Return True
    End Function

    ''' <summary>A helper of Scenarios, by name.</summary>
    Private Function Helper(ByVal strName As String, ByVal ParamArray aobjArgs() As Object) As Object
        Return GetType(Scenarios).GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, aobjArgs)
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
End Module
