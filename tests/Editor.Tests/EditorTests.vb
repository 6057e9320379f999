Imports System.IO
Imports System.Windows.Forms
Imports REngineCustomization
Imports Xunit

''' <summary>
''' The editor's jobs on the sample pack's definitions, through Interaction.Customize as the
''' interaction manager calls it. The editor keeps its state in shared fields, so the tests run
''' one after another.
''' </summary>
<Collection("Editor")>
Public Class EditorTests

    ''' <summary>
    ''' Only the root nodes of the input tree and their direct children are collected below, so a
    ''' node found deeper in the tree would not satisfy the two Contains checks.
    ''' </summary>
    <Fact>
    Public Sub DetailedEditorBuildsTheTreeOfTheDefinition()
        Dim frmEditor As frmInteractionEditor = OpenEditor(WorkingCopy("QuizQuestion.xml"))
        Try
            Dim lstNodes As New List(Of String)
            For Each objNode As TreeNode In frmEditor.tvwInputTree.Nodes
                lstNodes.Add(objNode.Text)
                For Each objChild As TreeNode In objNode.Nodes
                    lstNodes.Add(objChild.Text)
                Next
            Next
            Assert.Contains("Question", lstNodes)
            Assert.Contains("Feedback", lstNodes)
            ' The question's text box shows the value stored in the sample definition as soon as
            ' the editor opens, before the user selects any node.
            Assert.Equal("Which planet is known as the red planet?", AttributeOf(frmEditor, "Question Text").mtxtTextBox.Text)
        Finally
            CloseEditor(frmEditor)
        End Try
    End Sub

    <Fact>
    Public Sub MoreInfoPanelShowsTheInstalledDataOfTheModel()
        ' The pack's interaction data, where the install leaves it in the common application data folder.
        Start()
        ' CreateDirectory does nothing if the folder exists, and File.Copy overwrites, so the test
        ' can run again on a machine where the data is already in place.
        Dim strData As String = Path.Combine(Utils.AllUsersApplicationDataPath, "Raptivity", "InteractionData")
        Directory.CreateDirectory(strData)
        File.Copy(Path.Combine(RunFolder, "ProgramData", "Raptivity", "InteractionData", "EssentialPack.xml"), Path.Combine(strData, "EssentialPack.xml"), True)
        Dim frmEditor As frmInteractionEditor = OpenEditor(WorkingCopy("QuizQuestion.xml"))
        Try
            ' Controls.Find with True searches nested containers too, and Single fails on zero or
            ' several matches, so each lookup also checks that the control name is unique on the
            ' form.
            Assert.Equal("More about Quiz Question", frmEditor.Controls.Find("lblMoreInfo", True).Single().Text)
            ' The texts of every control inside the description panel are gathered; one must match
            ' exactly and another only by its opening words.
            Dim lstTexts As List(Of String) = AllControls(frmEditor.Controls.Find("pnlMoreInfoDesc", True).Single()).Select(Function(c) c.Text).ToList()
            Assert.Contains("A question with feedback for each answer", lstTexts)
            Assert.Contains(lstTexts, Function(s) s.StartsWith("The learner picks one of the choices"))
            ' The read-more link keeps its target address in Tag rather than in its text.
            Assert.Equal("http://127.0.0.1:18080/moreinfo/quizquestion", frmEditor.Controls.Find("lnklbReadmore", True).Single().Tag)
        Finally
            CloseEditor(frmEditor)
        End Try
    End Sub

    <Fact>
    Public Sub TextAndColourChangesUndoRedoAndSave()
        Dim strFile As String = WorkingCopy("QuizQuestion.xml")
        Dim frmEditor As frmInteractionEditor = OpenEditor(strFile)
        Try
            Dim objText As Attribute = AttributeOf(frmEditor, "Question Text")
            ' Enter and Leave are raised around the edit as focus would move through the box; the
            ' assertion after Leave shows the attribute holds the new text by then.
            Raise(objText.mtxtTextBox, "Enter")
            objText.mtxtTextBox.Text = "Which planet has rings?"
            Raise(objText.mtxtTextBox, "Leave")
            Assert.Equal("Which planet has rings?", objText.AttributeValue)

            ' The user opens the Question node, whose panel holds the colour button.
            frmEditor.tvwInputTree.SelectedNode = frmEditor.tvwInputTree.Nodes(0).Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "Question")
            ' DoEvents processes the pending messages, so the selection handler builds the
            ' Question panel before the Background Color attribute is looked up in it.
            Application.DoEvents()
            Dim objColour As Attribute = AttributeOf(frmEditor, "Background Color")
            ' The answerer replies OK to the colour dialog and, through its callback, sets the
            ' shared dialog's colour to pure red as the user's choice, so the attribute is
            ' expected to read #FF0000.
            Using New DialogAnswerer(DialogResult.OK, Sub(f) Attribute.mdlgColorDialog.Color = Drawing.Color.FromArgb(255, 0, 0))
                objColour.mcmdButton.PerformClick()
            End Using
            ' ToUpper makes the hex comparison independent of the letter case the editor writes.
            Assert.Equal("#FF0000", objColour.AttributeValue.ToUpper())

            ' Undo reverses the most recent change first: the colour returns to #FFFFFF, and the
            ' second Undo restores the question text in both the attribute and its box; the two
            ' Redo calls then replay the changes in their original order.
            frmEditor.Undo()
            Assert.Equal("#FFFFFF", objColour.AttributeValue.ToUpper())
            frmEditor.Undo()
            Assert.Equal("Which planet is known as the red planet?", objText.AttributeValue)
            Assert.Equal("Which planet is known as the red planet?", objText.mtxtTextBox.Text)
            frmEditor.Redo()
            Assert.Equal("Which planet has rings?", objText.AttributeValue)
            frmEditor.Redo()
            Assert.Equal("#FF0000", objColour.AttributeValue.ToUpper())

            ' Closed, the editor asks whether to save the changes: yes.
            CloseEditor(frmEditor, DialogResult.Yes)
        Finally
            ' CloseEditor with Yes normally disposes the form; this call only runs when an earlier
            ' assertion failed first, so the form is still closed.
            If Not frmEditor.IsDisposed Then CloseEditor(frmEditor)
        End Try
        ' The saved file is encrypted; reopened, it shows the changes.
        Assert.DoesNotContain("Which planet has rings?", File.ReadAllText(strFile))
        ' The saved file is opened in a fresh editor, so the values read here come from disk and
        ' not from the first editor's memory.
        Dim frmReopened As frmInteractionEditor = OpenEditor(strFile)
        Try
            Assert.Equal("Which planet has rings?", AttributeOf(frmReopened, "Question Text").mtxtTextBox.Text)
            Assert.Equal("#FF0000", AttributeOf(frmReopened, "Background Color").AttributeValue.ToUpper())
        Finally
            CloseEditor(frmReopened)
        End Try
    End Sub

    <Fact>
    Public Sub DefaultThemeAfterAnotherPutsTheModelsColourBackAndUndoRedoKeepIt()
        Dim frmEditor As frmInteractionEditor = OpenEditor(WorkingCopy("TextSlide.xml"))
        Try
            ' Background Themes in the editor's toolbar: Ocean, then Default.
            Dim objThemes As ToolStripSplitButton = CType(frmEditor.Controls.Find("tlbMain", True).Cast(Of ToolStrip)().Single().Items("tlbColorTheme"), ToolStripSplitButton)
            Dim objTitle As Attribute = AttributeOf(frmEditor, "Title Color")
            objThemes.DropDownItems(1).PerformClick()
            Assert.Equal("#0B4F8A", objTitle.AttributeValue)
            ' With the numbers traced: the first theme sets Title Color to #0B4F8A, and the
            ' Default item puts back #1F3A5F; Undo then returns to #0B4F8A, not to the colour the
            ' editor opened with, so Default counts as one undoable step of its own.
            objThemes.DropDownItems(0).PerformClick()
            Assert.Equal("#1F3A5F", objTitle.AttributeValue)
            frmEditor.Undo()
            Assert.Equal("#0B4F8A", objTitle.AttributeValue)
            frmEditor.Redo()
            Assert.Equal("#1F3A5F", objTitle.AttributeValue)
        Finally
            CloseEditor(frmEditor)
        End Try
    End Sub

    <Fact>
    Public Sub RightToLeftTurnedOffIsSavedOff()
        Dim strFile As String = WorkingCopy("QuizQuestion.xml")
        Dim frmEditor As frmInteractionEditor = OpenEditor(strFile)
        Try
            ' The settings' right-to-left box, turned on and then off while the editor is open; OK saves each time.
            For Each blnRightLeft As Boolean In {True, False}
                ' The right-to-left setting is a shared field, set directly as the settings box
                ' would set it, and clicking OK saves with the value it holds at that moment.
                Utils.RightLeftAlign = blnRightLeft
                Raise(frmEditor.Controls.Find("cmdOk", True).Single(), "Click")
                ' The instance beside the saved file, whose flag the program reads when it opens the interactivity.
                Assert.Contains("RtoLflag=""" & blnRightLeft.ToString() & """", File.ReadAllText(strFile.Substring(0, strFile.LastIndexOf(".")) & ".xml"))
            Next
        Finally
            ' The shared flag is reset so that later tests, which share the editor's state, do not
            ' start with right-to-left turned on.
            Utils.RightLeftAlign = False
            CloseEditor(frmEditor)
        End Try
    End Sub

    <Fact>
    Public Sub ExpressWizardOpensOnTheDefinition()
        ' The interaction is loaded without opening the detailed editor, and the wizard opens
        ' straight from it.
        Dim objInteraction As Interaction = Load(WorkingCopy("TextSlide.xml"))
        Dim lstLabels As New List(Of String)
        ' CustomizeWizard shows the wizard modally; the answerer records the texts of all its
        ' controls and then cancels it, so the call returns.
        Using objAnswerer As New DialogAnswerer(DialogResult.Cancel, Sub(f) lstLabels.AddRange(AllControls(f).Select(Function(c) c.Text)))
            objInteraction.CustomizeWizard()
            ' Seen holds every form the answerer dealt with, which shows that the wizard itself
            ' was the form shown.
            Assert.Contains(objAnswerer.Seen, Function(f) TypeOf f Is frmInteractionWizard)
        End Using
        Assert.Contains("Title", lstLabels)
    End Sub

    <Fact>
    Public Sub ValidateIDXRefusesADefinitionThatBreaksTheSchema()
        Start()
        Dim strGood As String = WorkingCopy("TextSlide.xml")
        ' The initializer sets the source path before the check runs, and LoadXML reads the same
        ' file that is then validated.
        Assert.True(New Interaction(Utils.INIManager) With {.InteractionXMLSource = strGood}.IsValidInteractionDefinitionXML(Utils.LoadXML(strGood)))
        ' The same definition without a parameter's "mandatory" attribute.
        Dim strText As String = Utils.LoadXML(strGood).OuterXml.Replace("<Parameter name=""Slide"" type=""Screen"" source=""User"" value="""" help=""The title and text of the slide and how they look."" mandatory=""True"">", "<Parameter name=""Slide"" type=""Screen"" source=""User"" value="""" help=""The title and text of the slide and how they look."">")
        ' The first 200 characters from the first parameter element must no longer hold the
        ' attribute, which shows that the Replace call found its match.
        Assert.DoesNotContain("mandatory=""True"">", strText.Substring(strText.IndexOf("<Parameter "), 200))
        Dim strBad As String = WorkFolder & "\bad.dll"
        ' The altered text is encrypted into a file of its own, so the broken definition is read
        ' through the same path as a real one.
        Call New FusionCryptoLayer.FusionCryptography().EncryptIDX(strText, strBad)
        Assert.False(New Interaction(Utils.INIManager) With {.InteractionXMLSource = strBad}.IsValidInteractionDefinitionXML(Utils.LoadXML(strBad)))
    End Sub

    <Fact>
    Public Sub SpellCheckerFlagsAMisspeltWord()
        Start()
        ' The constructor checks the sentence right away: no exception is recorded, the first
        ' unknown word is "planit", and "planet" is among its suggestions.
        Dim frmChecker As New Spell_Checker.frmSpellChecker("The red planit is Mars.", "", New Utils(), Nothing, Nothing, Nothing)
        Assert.Null(frmChecker.ex)
        Assert.False(frmChecker.noSuggestions)
        Assert.False(frmChecker.sentenceFinished)
        Assert.Equal("planit", frmChecker.CurrentWord)
        Assert.Contains("planet", frmChecker.Suggestions)
        ' Restarting on the corrected sentence leaves no unknown word, so noSuggestions becomes
        ' True.
        frmChecker.restartSpellChecker("The red planet is Mars.", Nothing)
        Assert.True(frmChecker.noSuggestions)
    End Sub

    <Fact>
    Public Sub ImageEditorRotatesFlipsScalesCropsAndUndoRestores()
        Start()
        ' Four by two pixels: the left half red, the right half blue.
        Using objBitmap As New Drawing.Bitmap(4, 2)
            For x As Integer = 0 To 3
                For y As Integer = 0 To 1
                    objBitmap.SetPixel(x, y, If(x < 2, Drawing.Color.Red, Drawing.Color.Blue))
                Next
            Next
            objBitmap.Save(Path.Combine(WorkFolder, "four.png"), Drawing.Imaging.ImageFormat.Png)
        End Using
        ' The editor is given only a file name and finds the folder through this shared path, so
        ' the path ends with a separator.
        Utils.mgstrPicturePath = WorkFolder & "/"
        ' The editor's undo stacks, which Customize makes before the image editor can open.
        Utils.UndoStack = New Stack()
        Utils.RedoStack = New Stack()
        Dim frmEditor As New frmImageEditor With {.FileName = "four.png"}
        frmEditor.Show()
        Application.DoEvents()
        Try
            Dim picImage As PictureBox = CType(frmEditor.Controls.Find("cropPictureBox", True).Single(), PictureBox)
            Dim Click As Action(Of String) = Sub(n) Raise(frmEditor.Controls.Find(n, True).Single(), "Click")
            Dim Pixel As Func(Of Integer) = Function() CType(picImage.Image, Drawing.Bitmap).GetPixel(0, 0).ToArgb()
            Assert.Equal(Drawing.Color.Red.ToArgb(), Pixel())

            Click("btnFlipHorizontal")
            Assert.Equal(Drawing.Color.Blue.ToArgb(), Pixel())
            frmEditor.Undo()
            Assert.Equal(Drawing.Color.Red.ToArgb(), Pixel())

            ' A clockwise turn swaps the sides, so 4 by 2 becomes 2 by 4; each undo here comes
            ' right after its edit and returns to 4 by 2.
            Click("btnRotateClockwise")
            Assert.Equal(New Drawing.Size(2, 4), picImage.Image.Size)
            frmEditor.Undo()
            Assert.Equal(New Drawing.Size(4, 2), picImage.Image.Size)

            ' 8 by 4 doubles each side of the 4 by 2 image.
            frmEditor.Controls.Find("txtWidth", True).Single().Text = "8"
            frmEditor.Controls.Find("txtHeight", True).Single().Text = "4"
            Click("btnScale")
            Assert.Equal(New Drawing.Size(8, 4), picImage.Image.Size)
            frmEditor.Undo()
            Assert.Equal(New Drawing.Size(4, 2), picImage.Image.Size)

            ' Crop: the user drags a two by one selection from the corner, then applies it.
            Click("btnCropImage")
            ' MouseEventArgs takes the button, clicks, x, y and delta: the press is at (0, 0) and
            ' the drag ends at (2, 1), a selection 2 wide and 1 high, which is the crop size
            ' asserted after applying it.
            Raise(picImage, "MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Raise(picImage, "MouseMove", New MouseEventArgs(MouseButtons.Left, 0, 2, 1, 0))
            Click("btnCropScale")
            Assert.Equal(New Drawing.Size(2, 1), picImage.Image.Size)
            frmEditor.Undo()
            Assert.Equal(New Drawing.Size(4, 2), picImage.Image.Size)
        Finally
            CloseEditor(frmEditor)
        End Try
    End Sub

    <Fact>
    Public Sub ImageEditorRotatesAnOddSizedImageWithoutLosingAPixel()
        Start()
        ' An odd width is used: clockwise turns 5 by 2 into 2 by 5, and counter-clockwise turns it
        ' back.
        Using objBitmap As New Drawing.Bitmap(5, 2)
            objBitmap.Save(Path.Combine(WorkFolder, "five.png"), Drawing.Imaging.ImageFormat.Png)
        End Using
        Utils.mgstrPicturePath = WorkFolder & "/"
        Utils.UndoStack = New Stack()
        Utils.RedoStack = New Stack()
        Dim frmEditor As New frmImageEditor With {.FileName = "five.png"}
        frmEditor.Show()
        Application.DoEvents()
        Try
            Dim picImage As PictureBox = CType(frmEditor.Controls.Find("cropPictureBox", True).Single(), PictureBox)
            Raise(frmEditor.Controls.Find("btnRotateClockwise", True).Single(), "Click")
            Assert.Equal(New Drawing.Size(2, 5), picImage.Image.Size)
            ' The box turns with the picture, through undo and redo too, so the picture is not stretched.
            Assert.Equal(picImage.Image.Size, picImage.Size)
            Raise(frmEditor.Controls.Find("btnRotateCounterClockwise", True).Single(), "Click")
            Assert.Equal(New Drawing.Size(5, 2), picImage.Image.Size)
            Assert.Equal(picImage.Image.Size, picImage.Size)
            ' Undo and redo must resize the picture box along with the image, so the box follows
            ' the image to 2 by 5 and back to 5 by 2.
            frmEditor.Undo()
            Assert.Equal(New Drawing.Size(2, 5), picImage.Size)
            frmEditor.Redo()
            Assert.Equal(New Drawing.Size(5, 2), picImage.Size)
        Finally
            CloseEditor(frmEditor)
        End Try
    End Sub

    <Fact>
    Public Sub ImageEditorMarksEachEditTheUserMakesAsAChange()
        Start()
        Using objBitmap As New Drawing.Bitmap(4, 2)
            objBitmap.Save(Path.Combine(WorkFolder, "six.png"), Drawing.Imaging.ImageFormat.Png)
        End Using
        Utils.mgstrPicturePath = WorkFolder & "/"
        Utils.UndoStack = New Stack()
        Utils.RedoStack = New Stack()
        Dim frmEditor As New frmImageEditor With {.FileName = "six.png"}
        frmEditor.Show()
        Application.DoEvents()
        Try
            Dim picImage As Control = frmEditor.Controls.Find("cropPictureBox", True).Single()
            ' The flag is cleared before each click, so every assertion proves that this one
            ' button set it; the button name is the failure message.
            Dim Edit As Action(Of String) = Sub(n)
                                                Utils.mblnChangedFlag = False
                                                Raise(frmEditor.Controls.Find(n, True).Single(), "Click")
                                                Assert.True(Utils.mblnChangedFlag, n)
                                            End Sub
            Edit("btnFlipHorizontal")
            Edit("btnFlipVertical")
            Edit("btnRotateClockwise")
            Edit("btnRotateCounterClockwise")
            frmEditor.Controls.Find("txtWidth", True).Single().Text = "8"
            frmEditor.Controls.Find("txtHeight", True).Single().Text = "4"
            Edit("btnScale")
            ' Entering crop mode and dragging are not checked as edits; only applying the crop is.
            Raise(frmEditor.Controls.Find("btnCropImage", True).Single(), "Click")
            Raise(picImage, "MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Raise(picImage, "MouseMove", New MouseEventArgs(MouseButtons.Left, 0, 2, 1, 0))
            Edit("btnCropScale")
        Finally
            CloseEditor(frmEditor)
        End Try
    End Sub

    <Fact>
    Public Sub ExportToXMLAndXLSWritesTheValuesAndImportAppliesThem()
        Dim strFile As String = WorkingCopy("QuizQuestion.xml")
        Dim objInteraction As Interaction = Load(strFile)
        ' A GUID in "N" format gives a fresh name without hyphens, so each run writes its own
        ' export file.
        Dim strExport As String = WorkFolder & "\" & Guid.NewGuid().ToString("N") & ".xml"
        Assert.True(objInteraction.ExportXMLMain(strExport))
        Dim strText As String = File.ReadAllText(strExport)
        Assert.Contains("Which planet is known as the red planet?", strText)

        ' The workbook, written from the exported XML by ExcelReaderWriter.dll in the install folder.
        Assert.True(objInteraction.IsExcelInstalled())
        Dim strWorkbook As String = Path.ChangeExtension(strExport, ".xls")
        Assert.True(objInteraction.ExportXMLFileAsXLS(strExport, strWorkbook))
        Using objStream As New FileStream(strWorkbook.Replace("\", "/"), FileMode.Open, FileAccess.Read)
            ' NPOI reads the .xls file; GetRow(1) is the second row of the first sheet, whose
            ' first two cells hold the attribute name and its value.
            Dim objRow = New NPOI.HSSF.UserModel.HSSFWorkbook(objStream).GetSheetAt(0).GetRow(1)
            Assert.Equal({"Question Text", "Which planet is known as the red planet?"}, {objRow.GetCell(0).StringCellValue, objRow.GetCell(1).StringCellValue})
        End Using

        ' The user edits the exported file and imports it: as the interaction manager does, the
        ' working copy in the temp folder takes the file's values and the interaction is read again.
        File.WriteAllText(strExport, strText.Replace("Which planet is known as the red planet?", "Which planet has rings?"))
        Directory.CreateDirectory(Utils.mstrTempFolderPath)
        ' The import writes into this copy in the temp folder, so the definition is copied there
        ' first and any earlier copy is overwritten.
        File.Copy(strFile, Utils.mstrTempFolderPath & "\trial.dll", True)
        Assert.True(objInteraction.UpdateDatFile(strExport, WorkFolder))
        ' Reading the interaction again from the updated copy is what makes the imported value
        ' visible in the attribute.
        Assert.True(objInteraction.PopulateFromIDXML(True, Utils.mstrTempFolderPath & "\trial.dll"))
        Assert.Equal("Which planet has rings?", AttributeOf(objInteraction, "Question Text").AttributeValue)
    End Sub

    <Fact>
    Public Sub ImportRefusedForItsComplianceStillWritesItsLog()
        Dim strFile As String = WorkingCopy("QuizQuestion.xml")
        Dim objInteraction As Interaction = Load(strFile)
        ' Each run uses a new folder, so the log read below can only come from this import.
        Dim strFolder As String = Path.Combine(WorkFolder, Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strFolder)
        Dim strExport As String = strFolder & "\QuizQuestion.xml"
        Assert.True(objInteraction.ExportXMLMain(strExport))
        ' The file to import carries the compliance attribute, which the import refuses.
        Dim objXML As New Xml.XmlDocument()
        objXML.Load(strExport.Replace("\", "/"))
        ' The attribute is set on the root element of the exported file before it is saved back.
        objXML.DocumentElement.SetAttribute("iscompliancerequired", "true")
        objXML.Save(strExport.Replace("\", "/"))
        Directory.CreateDirectory(Utils.mstrTempFolderPath)
        File.Copy(strFile, Utils.mstrTempFolderPath & "\trial.dll", True)
        ' The import returns False because of the attribute, yet the log must still have been
        ' written to the folder passed in.
        Assert.False(objInteraction.UpdateDatFile(strExport, strFolder))
        ' FileShare.ReadWrite lets the log be read even if another handle still has it open for
        ' writing.
        Using objLog As New StreamReader(New FileStream(Path.Combine(strFolder, "ImportLog.txt"), FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            Assert.StartsWith("Import Status", objLog.ReadToEnd())
        End Using
    End Sub

    <Fact>
    Public Sub EmptiedNumberIsRefusedAndSetToItsMinimum()
        Dim frmEditor As frmInteractionEditor = OpenEditor(WorkingCopy("QuizQuestion.xml"))
        Try
            Dim objPoints As Attribute = AttributeOf(frmEditor, "Points")
            Raise(objPoints.mtxtTextBox, "Enter")
            ' Emptying the box and leaving it is what the user does when they delete the value.
            objPoints.mtxtTextBox.Text = ""
            Using objAnswerer As New DialogAnswerer(DialogResult.OK)
                Raise(objPoints.mtxtTextBox, "Leave")
                ' The user is told to enter a value.
                Assert.Single(objAnswerer.Seen)
            End Using
            ' After the message, both the attribute and its box hold 1, the minimum.
            Assert.Equal("1", objPoints.AttributeValue)
            Assert.Equal("1", objPoints.mtxtTextBox.Text)
        Finally
            CloseEditor(frmEditor)
        End Try
    End Sub

    <Fact>
    Public Sub EnterInANumberWhoseTextIsSelectedKeepsTheNumber()
        Dim frmEditor As frmInteractionEditor = OpenEditor(WorkingCopy("QuizQuestion.xml"))
        Try
            ' The user tabs into Points, which selects its text, and presses Enter.
            Dim objPoints As Attribute = AttributeOf(frmEditor, "Points")
            Raise(objPoints.mtxtTextBox, "Enter")
            ' SelectAll stands for the selection that tabbing into the box makes.
            objPoints.mtxtTextBox.SelectAll()
            Using objAnswerer As New DialogAnswerer(DialogResult.OK)
                ' ChrW(13) is the carriage return the Enter key produces; no message appears, and
                ' the selected 10 is not replaced or cleared.
                Raise(objPoints.mtxtTextBox, "KeyPress", New KeyPressEventArgs(ChrW(13)))
                Assert.Empty(objAnswerer.Seen)
            End Using
            Assert.Equal("10", objPoints.AttributeValue)
            Assert.Equal("10", objPoints.mtxtTextBox.Text)
        Finally
            CloseEditor(frmEditor)
        End Try
    End Sub

End Class
