Imports System.IO
Imports System.Windows.Forms
Imports REngineCustomization
Imports Xunit

''' <summary>
''' The editor's jobs that the Image Hotspot model of the sample pack reaches: a
''' hyperlink in rich text, a sound from the media dialog, a question from the question library,
''' and a crop in the image editor, each through the dialogs a user opens.
''' </summary>
<Collection("Editor")>
Public Class EditorJobsTests

    ''' <summary>Opens Image Hotspot in the detailed editor and selects the node of one of its screens.</summary>
    Private Function OpenScreen(ByVal pstrFile As String, ByVal pstrScreen As String) As frmInteractionEditor
        ' OpenEditor loads the working copy and shows the editor. ShowScreen then picks the screen
        ' node, so both helpers leave the editor in the same state.
        Return ShowScreen(OpenEditor(pstrFile), pstrScreen)
    End Function

    ''' <summary>Selects the node of one of the editor's screens.</summary>
    Private Function ShowScreen(ByVal frmEditor As frmInteractionEditor, ByVal pstrScreen As String) As frmInteractionEditor
        ' Only the first level under the root node is searched. Single throws when no screen, or
        ' more than one, has that text, so a renamed screen fails the test here.
        frmEditor.tvwInputTree.SelectedNode = frmEditor.tvwInputTree.Nodes(0).Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = pstrScreen)
        ' DoEvents lets the selection's handlers build and show the screen's panel before the
        ' caller looks for its controls.
        Application.DoEvents()
        Return frmEditor
    End Function

    ''' <summary>In Mono's file dialog: types the path and presses Open or Save.</summary>
    Private Sub AnswerFileDialog(ByVal objForm As Form, ByVal pstrPath As String)
        ' The answerer's handler gets every modal form it sees, message boxes included. Only the
        ' file dialog form is filled in; any other form is left to be closed with the answer.
        If Not objForm.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm" Then Exit Sub
        ' The file name box is taken to be the first combo box with the editable DropDown style.
        objForm.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = pstrPath
        ' Either caption is accepted, so this one helper answers both open dialogs and save
        ' dialogs.
        objForm.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
    End Sub

    ''' <summary>
    ''' The user selects a word of the spot's text, picks Hyperlink from its context menu and
    ''' answers the hyperlink dialog (its OK checks the address, here a page of this test's own).
    ''' </summary>
    Private Sub LinkTheWord(ByVal objText As Attribute, ByVal pstrWord As String, ByVal pstrButton As String, ByVal pstrUrl As String)
        ' The attribute owns the rich text control, and the inner RichTextBox is where the
        ' selection and the context menu live.
        Dim rchText As RichTextBox = objText.mrchTxtboxControl.rchTextBox
        ' Enter is raised first, as a click into the box would raise it, so the control is in its
        ' editing state before the word is selected.
        Raise(objText.mrchTxtboxControl, "Enter")
        ' IndexOf selects the first occurrence of the word, so the word should appear only once in
        ' the text. "red" and "Sun" each occur once in the texts these tests use.
        rchText.Select(rchText.Text.IndexOf(pstrWord), pstrWord.Length)
        ' The context menu is opened at a point inside the box, as a right click would open it.
        rchText.ContextMenuStrip.Show(rchText, New Drawing.Point(5, 5))
        ' The answer follows the button: OK for btnOK, Cancel for anything else. The handler fills
        ' txtURL and clicks the button itself, and the answerer sets DialogResult after that.
        Using New DialogAnswerer(If(pstrButton = "btnOK", DialogResult.OK, DialogResult.Cancel), Sub(f)
                                                                                                   f.Controls.Find("txtURL", True).Single().Text = pstrUrl
                                                                                                   Raise(f.Controls.Find(pstrButton, True).Single(), "Click")
                                                                                               End Sub)
            ' The menu item opens the hyperlink dialog modally. PerformClick returns only after
            ' the answerer's timer has dealt with that dialog.
            objText.mrchTxtboxControl.HyperLinkToolStripMenuItem.PerformClick()
        End Using
        ' Leave is raised last to end the edit as a user leaving the box would, before the tests
        ' read the attribute.
        Raise(objText.mrchTxtboxControl, "Leave")
    End Sub

    ''' <summary>A page on 127.0.0.1 that answers every request, for the hyperlink dialog's check.</summary>
    Private Function StartPage(ByRef pstrUrl As String) As Net.HttpListener
        ' Binding to port 0 lets the system choose a free port. Its number is read and the socket
        ' released so that the HTTP listener can take it.
        Dim objFree As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        objFree.Start()
        Dim intPort As Integer = CType(objFree.LocalEndpoint, Net.IPEndPoint).Port
        objFree.Stop()
        Dim objListener As New Net.HttpListener()
        ' An HttpListener prefix must end in a slash. Every path under it is served, including the
        ' page path added to the URL below.
        objListener.Prefixes.Add("http://127.0.0.1:" & intPort & "/")
        objListener.Start()
        ' A background loop answers each request with an empty response, so the hyperlink dialog's
        ' check finds a page at the address.
        Threading.Tasks.Task.Run(Sub()
                                     Try
                                         Do
                                             ' GetContext throws once the Using block stops and
                                             ' disposes the listener. The catch then ends the loop
                                             ' quietly.
                                             objListener.GetContext().Response.Close()
                                         Loop
                                     Catch ex As Exception
                                         ' stopped
                                     End Try
                                 End Sub)
        ' The caller receives this URL through the ByRef parameter and expects it inside the
        ' stored link markup.
        pstrUrl = "http://127.0.0.1:" & intPort & "/mars.html"
        Return objListener
    End Function

    <Fact>
    Public Sub HyperlinkInsertedIntoRichTextIsStored()
        ' StartPage fills this in through its ByRef parameter.
        Dim strUrl As String = Nothing
        Dim strFile As String = WorkingCopy("ImageHotspot.xml")
        ' The listener stays up through editing and saving, and is disposed before the file is
        ' opened again.
        Using objPage As Net.HttpListener = StartPage(strUrl)
            Dim frmEditor As frmInteractionEditor = OpenScreen(strFile, "Spot")
            Try
                ' AttributeOf searches the attributes of all the interaction's input parameters.
                ' Single requires exactly one attribute named Spot Text.
                Dim objText As Attribute = AttributeOf(frmEditor, "Spot Text")
                ' Only words and spaces lead up to the link: it is over "red" alone.
                objText.mrchTxtboxControl.rchTextBox.Text = "Mars is the fourth planet from the Sun and it looks red"
                ' Its first word made bold with the format bar.
                objText.mrchTxtboxControl.rchTextBox.Select(0, 4)
                ' Select(0, 4) covers the first word. Bold is applied to that selection, and the
                ' reopened file must store it as <B>Mars</B>.
                objText.mrchTxtboxControl.btnBold.PerformClick()
                LinkTheWord(objText, "red", "btnOK", strUrl)
                ' The box shows the link as the word followed by the URL in angle brackets. The
                ' attribute stores it instead as an underlined anchor with target _blank.
                Assert.Contains(" red<" & strUrl & ">", objText.mrchTxtboxControl.rchTextBox.Text)
                ' Focus must come back to the text box once the dialog has closed.
                Assert.True(objText.mrchTxtboxControl.rchTextBox.Focused)
                Assert.Contains("<a href=""" & strUrl & """ target=""_blank""><u>red</u></a>", objText.AttributeValue)
                ' The question's "Mars" made bold and "look" 18 points.
                Dim objQuestion As Attribute = AttributeOf(ShowScreen(frmEditor, "Question"), "Question Text")
                ' Characters 11 to 14 are made bold and characters 16 to 19 get 18 points. After
                ' reopening, the bold of characters 11 to 14 is checked again.
                objQuestion.mrchTxtboxControl.rchTextBox.Select(11, 4)
                objQuestion.mrchTxtboxControl.btnBold.PerformClick()
                objQuestion.mrchTxtboxControl.rchTextBox.Select(16, 4)
                ' Setting the size combo's item applies that size to the current selection, which
                ' gives the question text two sizes.
                objQuestion.mrchTxtboxControl.cboFontSize.SelectedItem = "18"
                ' Leave commits the question box's formatting before the editor closes.
                Raise(objQuestion.mrchTxtboxControl, "Leave")
                ' Yes answers the unsaved-changes question, so the editor saves to the working
                ' copy before it closes.
                CloseEditor(frmEditor, DialogResult.Yes)
            Finally
                ' If an assert failed before the save, the editor is still open. It is closed here
                ' with the default No, which drops the changes.
                If Not frmEditor.IsDisposed Then CloseEditor(frmEditor)
            End Try
        End Using
        ' Saved, and opened again: the text keeps its link, and its bold word shows bold and stays so
        ' once the box is entered and left.
        Dim frmReopened As frmInteractionEditor = OpenScreen(strFile, "Spot")
        Try
            Dim objReopened As Attribute = AttributeOf(frmReopened, "Spot Text")
            ' Entering and leaving the box runs its own handling once more. The bold must survive
            ' that round trip as well as the first load.
            Raise(objReopened.mrchTxtboxControl, "Enter")
            Raise(objReopened.mrchTxtboxControl, "Leave")
            objReopened.mrchTxtboxControl.rchTextBox.Select(0, 4)
            ' The control's font for the first four characters is checked here, and the stored
            ' value is checked separately after it.
            Assert.True(objReopened.mrchTxtboxControl.rchTextBox.SelectionFont.Bold)
            Assert.Contains("<B>Mars</B> is", objReopened.AttributeValue)
            Assert.Contains("<a href=""" & strUrl & """ target=""_blank""><u>red</u></a>", objReopened.AttributeValue)
            ' The question's box, of two sizes, shown again in the run (Mono's layout threw, and the
            ' program ended), shows its bold word, in its one paragraph.
            Dim objQuestion As Attribute = AttributeOf(ShowScreen(frmReopened, "Question"), "Question Text")
            objQuestion.mrchTxtboxControl.rchTextBox.Select(11, 4)
            Assert.True(objQuestion.mrchTxtboxControl.rchTextBox.SelectionFont.Bold)
            ' Exactly one closing paragraph tag means the two font sizes did not split the
            ' question into several paragraphs.
            Assert.Single(Text.RegularExpressions.Regex.Matches(objQuestion.AttributeValue, "</p>"))
        Finally
            CloseEditor(frmReopened)
        End Try
    End Sub

    <Fact>
    Public Sub ApplyGlobalSettingsPutsTheGlobalFontIntoTheRichText()
        ' Start has to run before Utils.INIManager is read, because OpenScreen has not been called
        ' yet.
        Start()
        ' The global font of the other texts, as Change Global Settings writes it, and the Global
        ' Settings button, shown when the program's settings say so.
        Dim strConfig As String = Utils.INIManager.ApplicationInstallPath & "\" & Utils.INIManager.ConfigFileName
        ' The code keeps its paths with backslashes, so the test's own file calls turn them into
        ' slashes. The text is kept so that Finally can restore the file for other tests.
        Dim strKept As String = File.ReadAllText(strConfig.Replace("\", "/"))
        ' The Other group's global font (DejaVu Serif, 16, #FF0000) is written before the editor
        ' opens, so the editor reads it from the config file.
        Utils.SetGlobalSettingsToFile("Other", "DejaVu Serif", "16", strConfig, "font", "true", "#FF0000", "true")
        ' The Global Settings button is available only while this flag is set, and the assert
        ' below relies on that.
        Utils.ShowApplyGlobalSettings = True
        Dim strFile As String = WorkingCopy("ImageHotspot.xml")
        Dim frmEditor As frmInteractionEditor = OpenScreen(strFile, "Spot")
        Try
            ' Global Settings, Apply Global Settings, Yes.
            Dim objButton As ToolStripSplitButton = CType(frmEditor.Controls.Find("tlbMain", True).Cast(Of ToolStrip)().Single().Items("tlbGlobalSettings"), ToolStripSplitButton)
            Assert.True(objButton.Available)
            ' Yes answers the confirmation that Apply Global Settings raises. The drop-down is
            ' shown first so that its item can be clicked.
            Using New DialogAnswerer(DialogResult.Yes)
                objButton.ShowDropDown()
                objButton.DropDownItems("mnuApplyGlobalSettings").PerformClick()
            End Using
        Finally
            ' The flag and the config text are restored even when an assert failed, so later tests
            ' see the original settings.
            Utils.ShowApplyGlobalSettings = False
            File.WriteAllText(strConfig.Replace("\", "/"), strKept)
            ' The editor is closed with No to unsaved changes. The reopened file is still expected
            ' to hold the font, so applying the settings must write the definition itself.
            CloseEditor(frmEditor)
        End Try
        ' The interactivity's rich text has the global font (16 points: 21 pixels) and colour.
        Dim frmReopened As frmInteractionEditor = OpenScreen(strFile, "Spot")
        Try
            ' 16 points at 96 pixels per inch is 16 × 96 / 72 = 21.3 pixels, which is stored as
            ' size 21.
            Assert.Contains("<Font face=""DejaVu Serif"" size=""21"" color=""#FF0000"">", AttributeOf(frmReopened, "Spot Text").AttributeValue)
        Finally
            CloseEditor(frmReopened)
        End Try
    End Sub

    <Fact>
    Public Sub CancelInTheHyperlinkDialogInsertsNoLink()
        Dim strUrl As String = Nothing
        Using objPage As Net.HttpListener = StartPage(strUrl)
            Dim frmEditor As frmInteractionEditor = OpenScreen(WorkingCopy("ImageHotspot.xml"), "Spot")
            Try
                Dim objText As Attribute = AttributeOf(frmEditor, "Spot Text")
                ' The text before linking. After Cancel, the shown text must be unchanged and the
                ' stored value must have no anchor.
                Dim strBefore As String = objText.mrchTxtboxControl.rchTextBox.Text
                ' The page is still up, so the missing link can come only from Cancel, not from a
                ' failed address check.
                LinkTheWord(objText, "Sun", "btnCancel", strUrl)
                Assert.Equal(strBefore, objText.mrchTxtboxControl.rchTextBox.Text)
                Assert.DoesNotContain("<a href", objText.AttributeValue)
            Finally
                CloseEditor(frmEditor)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SoundAttachedFromTheMediaDialogIsPreviewedAndSet()
        Dim frmEditor As frmInteractionEditor = OpenScreen(WorkingCopy("ImageHotspot.xml"), "Spot")
        ' The interactivity's sound folder, as the program gives it, and a sound of the user's.
        Utils.mgstrSoundPath = Path.Combine(WorkFolder, "Waves" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(Utils.mgstrSoundPath)
        Dim strSound As String = Path.Combine(WorkFolder, "chime.mp3")
        ' Both files hold 100 zero bytes. The assertions check names, filters and commands, not
        ' the sound itself.
        File.WriteAllBytes(strSound, New Byte(99) {})
        ' bell.ogg is already in the folder before the dialog opens, so the gallery lists it.
        File.WriteAllBytes(Utils.mgstrSoundPath & "bell.ogg", New Byte(99) {})
        ' The handlers only record what the dialogs showed. The assertions run after the media
        ' dialog has closed.
        Dim strPreview As String = Nothing, strOggPreview As String = Nothing, strTypes As String = Nothing, strShown As String = Nothing, strNoneSelected As String = Nothing
        Try
            Dim objSound As Attribute = AttributeOf(frmEditor, "Spot Sound")
            ' The sound's browse button opens the media dialog: Insert with the folder's sound
            ' listed and none selected; Browse, the file, its preview, Insert.
            Using New DialogAnswerer(DialogResult.OK, Sub(f)
                                                          ' Only the media dialog is handled. Any other modal
                                                          ' form is simply closed with OK.
                                                          If Not f.Name = "frmObjectAttachment" Then Exit Sub
                                                          ' Insert with nothing selected opens a message box.
                                                          ' Its text is recorded and the box is closed with
                                                          ' OK.
                                                          Using objInsert As New DialogAnswerer(DialogResult.OK, Sub(d) strNoneSelected = DialogAnswerer.MessageText(d))
                                                              ' Adding the media dialog to Seen stops the inner
                                                              ' answerer from closing it, so only the forms it
                                                              ' opens are answered. The same step recurs below for
                                                              ' every nested answerer.
                                                              objInsert.Seen.Add(f)
                                                              Raise(f.Controls.Find("CmdOk", True).Single(), "Click")
                                                          End Using
                                                          ' The file dialog's handler records the file-type
                                                          ' filter, then types the sound's path and presses
                                                          ' Open.
                                                          Using objBrowse As New DialogAnswerer(DialogResult.OK, Sub(d)
                                                                                                                     ' The files of type the file dialog offers.
                                                                                                                     strTypes = d.Controls.OfType(Of ComboBox)().Single(Function(c) c.Text.Contains("(*.")).Text
                                                                                                                     AnswerFileDialog(d, strSound)
                                                                                                                 End Sub)
                                                              objBrowse.Seen.Add(f)
                                                              Raise(f.Controls.Find("CmdBrowse", True).Single(), "Click")
                                                          End Using
                                                          ' MediaPreview is held as Object, so Command and
                                                          ' FileName are resolved late, at run time.
                                                          Dim objDevice As Object = f.Controls.Find("MediaPreview", True).Single()
                                                          ' Each gallery selection drives the preview, which
                                                          ' is read right after it: bell.ogg first, then
                                                          ' chime.mp3, so the last selection is the one
                                                          ' inserted.
                                                          CType(f.Controls.Find("lstGallery", True).Single(), ListBox).SelectedItem = "bell.ogg"
                                                          strOggPreview = objDevice.Command & " " & Path.GetFileName(objDevice.FileName)
                                                          CType(f.Controls.Find("lstGallery", True).Single(), ListBox).SelectedItem = "chime.mp3"
                                                          strPreview = objDevice.Command & " " & Path.GetFileName(objDevice.FileName)
                                                          ' The label that names the sound is what shows at its place.
                                                          Dim lblSound As Control = f.Controls.Find("lblShowSound", True).Single()
                                                          ' The control at the label's centre is asked for.
                                                          ' Its text counts only if lblShowSound really shows
                                                          ' there and is not covered by another control.
                                                          strShown = lblSound.Parent.GetChildAtPoint(lblSound.Location + New Size(lblSound.Width \ 2, lblSound.Height \ 2)).Text
                                                          ' Insert runs with chime.mp3 selected, so that sound
                                                          ' is attached.
                                                          Raise(f.Controls.Find("CmdOk", True).Single(), "Click")
                                                      End Sub)
                ' The attribute's browse button opens the media dialog modally, and the outer
                ' answerer handles it.
                objSound.mcmdButton.PerformClick()
            End Using
            Assert.Equal("Please select a file to insert.", strNoneSelected)
            ' Only the sounds that the dialog lists (MP3, OGG) are offered.
            Assert.Equal("Sound files (*.mp3;*.ogg)", strTypes)
            Assert.Equal("Play chime.mp3", strPreview)
            ' The folder's sound, its extension in lower case, is played too.
            Assert.Equal("Play bell.ogg", strOggPreview)
            ' The label's text ends with a line break followed by the file name.
            Assert.EndsWith(vbNewLine & "chime.mp3", strShown)
            Assert.Equal("chime.mp3", objSound.AttributeValue)
            Assert.Equal("chime.mp3", objSound.mtxtTextBox.Text)
            ' Inserting the sound copied the chosen file into the sound folder.
            Assert.True(File.Exists(Path.Combine(Utils.mgstrSoundPath, "chime.mp3")))
        Finally
            CloseEditor(frmEditor)
        End Try
    End Sub

    <Fact>
    Public Sub PictureInsertedFromTheMediaDialogIsPreviewedSavedAndListedAgain()
        Dim strFile As String = WorkingCopy("ImageHotspot.xml")
        Dim frmEditor As frmInteractionEditor = OpenScreen(strFile, "Image")
        ' The interactivity's picture folder, as the program gives it (with a backslash), and a picture of the user's.
        Dim strPics As String = WorkFolder & "\Pics" & Guid.NewGuid().ToString("N") & "\"
        Utils.mgstrPicturePath = strPics
        Dim strPicture As String = Path.Combine(WorkFolder, "mars.png")
        ' The picture is 20 by 10, so the preview size and the saved width and height can be told
        ' apart.
        Using objBitmap As New Drawing.Bitmap(20, 10)
            objBitmap.Save(strPicture, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim objShown As Drawing.Size, lstMessages As New List(Of String), intListed As Integer
        Try
            ' Hotspot Image's browse button opens the media dialog: Browse, the picture and its
            ' preview; Browse, the same picture again and Yes to the question; then Insert.
            Using New DialogAnswerer(DialogResult.OK, Sub(f)
                                                              If Not f.Name = "frmObjectAttachment" Then Exit Sub
                                                              ' The same picture is browsed twice. The second time
                                                              ' its name is already in the list, which raises the
                                                              ' replace question.
                                                              For Each intTime As Integer In {1, 2}
                                                                  ' Yes closes the file dialog and answers the replace
                                                                  ' question. Only message boxes are recorded, because
                                                                  ' MessageText is Nothing for other forms.
                                                                  Using objBrowse As New DialogAnswerer(DialogResult.Yes, Sub(d)
                                                                                                                             If DialogAnswerer.MessageText(d) IsNot Nothing Then lstMessages.Add(DialogAnswerer.MessageText(d))
                                                                                                                             AnswerFileDialog(d, strPicture)
                                                                                                                         End Sub)
                                                                      objBrowse.Seen.Add(f)
                                                                      Raise(f.Controls.Find("CmdBrowse", True).Single(), "Click")
                                                                  End Using
                                                                  Dim objImage As Drawing.Image = CType(f.Controls.Find("ImgPicPreview", True).Single(), PictureBox).Image
                                                                  ' The size is taken from the first preview only.
                                                                  If intTime = 1 AndAlso objImage IsNot Nothing Then objShown = objImage.Size
                                                              Next
                                                              ' After the replace, the gallery holds one entry,
                                                              ' not two.
                                                              intListed = CType(f.Controls.Find("lstGallery", True).Single(), ListBox).Items.Count
                                                              Raise(f.Controls.Find("CmdOk", True).Single(), "Click")
                                                          End Sub)
                AttributeOf(frmEditor, "Hotspot Image").mcmdButton.PerformClick()
            End Using
            Assert.Equal(New Drawing.Size(20, 10), objShown)
            Assert.Equal({"A file with this name is already in the list. Do you want to replace it?"}, lstMessages)
            Assert.Equal(1, intListed)
            Assert.True(File.Exists(Path.Combine(Utils.mgstrPicturePath.Replace("\", "/"), "mars.png")))
            ' Yes to the unsaved-changes question saves the definition.
            CloseEditor(frmEditor, DialogResult.Yes)
        Finally
            If Not frmEditor.IsDisposed Then CloseEditor(frmEditor)
        End Try
        ' The saved definition holds the picture with its size, and the settings after it.
        Dim objSaved As New Xml.XmlDocument()
        ' The save writes a plain .xml file next to the working copy, and it is read here as text.
        objSaved.LoadXml(File.ReadAllText(Path.ChangeExtension(strFile, ".xml")))
        ' Each id is looked up on any node element. ?. gives Nothing for a missing node, so the
        ' comparison fails instead of throwing. The fields after the picture show that the rest of
        ' the settings were saved too.
        Assert.Equal({"mars.png", "20", "10", "Arial", "1%%$%%0%%$%%0"}, {"Hotspot Image", "Hotspot ImageWidth", "Hotspot ImageHeight", "Title FontFace", "Spot Effects"}.Select(Function(n) objSaved.SelectSingleNode("//node[@id='" & n & "']")?.InnerText))
        ' Opened again: the picture is the field's value, and the media dialog lists it, selected.
        Dim frmReopened As frmInteractionEditor = OpenScreen(strFile, "Image")
        ' The picture folder is set once the editor has opened, so the media dialog looks where
        ' the picture was saved.
        Utils.mgstrPicturePath = strPics
        Dim objListed As Object() = Nothing, objSelected As Object = Nothing
        Try
            ' The stored value joins the file name, width and height with asterisks:
            ' mars.png*20*10.
            Assert.Equal("mars.png*20*10", AttributeOf(frmReopened, "Hotspot Image").AttributeValue)
            ' Cancel closes the media dialog without changing the field.
            Using New DialogAnswerer(DialogResult.Cancel, Sub(f)
                                                              If Not f.Name = "frmObjectAttachment" Then Exit Sub
                                                              Dim lstGallery As ListBox = CType(f.Controls.Find("lstGallery", True).Single(), ListBox)
                                                              objListed = lstGallery.Items.Cast(Of Object)().ToArray()
                                                              objSelected = lstGallery.SelectedItem
                                                          End Sub)
                AttributeOf(frmReopened, "Hotspot Image").mcmdButton.PerformClick()
            End Using
            Assert.Equal({"mars.png"}, objListed)
            Assert.Equal("mars.png", objSelected)
        Finally
            CloseEditor(frmReopened)
        End Try
    End Sub

    <Fact>
    Public Sub QuestionFromTheQuestionLibraryFillsTheQuestionScreen()
        Start()
        ' Planets.CSV is copied into the shared question library before the editor opens. Dispose
        ' in Finally puts the folder back.
        Dim objLibrary As New PlanetsLibrary(RunFolder)
        Dim strPlanets As String = objLibrary.Planets
        Dim frmEditor As frmInteractionEditor = OpenScreen(WorkingCopy("ImageHotspot.xml"), "Question")
        Try
            ' Launch Question Library: the user modifies a question of three choices and removes it
            ' (Yes to the confirmation), then picks a question of two choices and inserts it.
            Dim lstModified As String() = Nothing, lstRemoved As String() = Nothing
            Using New DialogAnswerer(DialogResult.OK, Sub(f)
                                                          If Not TypeOf f Is frmQuestionLibrary Then Exit Sub
                                                          Dim tvwQuestions As TreeView = CType(f.Controls.Find("gblQuestionTreeView", True).Single(), TreeView)
                                                          Dim mnuEdit As ToolStripMenuItem = CType(CType(f.Controls.Find("menuStrip1", True).Single(), MenuStrip).Items("EditToolStripMenuItem"), ToolStripMenuItem)
                                                          ' The Planets folder is found by its key, and the
                                                          ' question by its text.
                                                          tvwQuestions.SelectedNode = tvwQuestions.Nodes("Planets").Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "Which planet is closest to the Sun?")
                                                          ' Modify Question fills the edit fields from the
                                                          ' selected question. Update then writes the question
                                                          ' back.
                                                          CType(mnuEdit.DropDownItems("ModifyToolStripMenuItem"), ToolStripMenuItem).DropDownItems("tsModifyQuestion").PerformClick()
                                                          Raise(f.Controls.Find("btnUpdate", True).Single(), "Click")
                                                          ' The file is read straight after Update to show how
                                                          ' that question's line was written.
                                                          lstModified = File.ReadAllLines(strPlanets)
                                                          ' Delete asks for confirmation. The library form is
                                                          ' marked as seen so that it stays open, and Yes
                                                          ' confirms the delete.
                                                          Using objConfirm As New DialogAnswerer(DialogResult.Yes)
                                                              objConfirm.Seen.Add(f)
                                                              CType(mnuEdit.DropDownItems("DeleteToolStripMenuItem"), ToolStripMenuItem).DropDownItems("tsDeleteQuestion").PerformClick()
                                                          End Using
                                                          lstRemoved = File.ReadAllLines(strPlanets)
                                                          tvwQuestions.SelectedNode = tvwQuestions.Nodes("Planets").Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "Which planet has the largest moon?")
                                                          ' Insert also asks a question, answered Yes.
                                                          ' Afterwards the outer answerer closes the library
                                                          ' with OK.
                                                          Using objConfirm As New DialogAnswerer(DialogResult.Yes)
                                                              objConfirm.Seen.Add(f)
                                                              Raise(f.Controls.Find("btnInsert", True).Single(), "Click")
                                                          End Using
                                                      End Sub)
                ' The Question Library link opens the library modally.
                Raise(AttributeOf(frmEditor, "Question Library").mdtLinkLabel, "Click")
            End Using
            ' A library line holds the question, its number of choices, and then each choice, all
            ' separated by commas.
            Assert.Contains("Which planet is closest to the Sun?,3,Mercury,Venus,Earth", lstModified)
            Assert.DoesNotContain(lstRemoved, Function(l) l.StartsWith("Which planet is closest to the Sun?"))
            Assert.Contains("Which planet has the largest moon?", AttributeOf(frmEditor, "Question Text").AttributeValue)
            ' Inserting the two-choice question sets Number of Choices to 2 and leaves Choice 3
            ' empty.
            Assert.Equal({"2", "Jupiter", "Mars", ""}, {"Number of Choices", "Choice 1", "Choice 2", "Choice 3"}.Select(Function(n) AttributeOf(frmEditor, n).AttributeValue))
            Assert.Equal("Mars", AttributeOf(frmEditor, "Choice 2").mtxtTextBox.Text)
        Finally
            CloseEditor(frmEditor)
            ' The library folder is put back as it was found, even when an assert failed.
            objLibrary.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub UpdateAfterNoToSavingAnotherQuestionChangesTheQuestionShown()
        Start()
        Dim objLibrary As New PlanetsLibrary(RunFolder)
        Dim strPlanets As String = objLibrary.Planets
        Dim frmEditor As frmInteractionEditor = OpenScreen(WorkingCopy("ImageHotspot.xml"), "Question")
        Try
            ' The user starts to change one question, picks another and answers No to saving the
            ' first, then changes the second and presses Update.
            Dim lstUpdated As String() = Nothing
            ' Cancel closes the library at the end. The file is changed only by Update.
            Using New DialogAnswerer(DialogResult.Cancel, Sub(f)
                                                              If Not TypeOf f Is frmQuestionLibrary Then Exit Sub
                                                              Dim tvwQuestions As TreeView = CType(f.Controls.Find("gblQuestionTreeView", True).Single(), TreeView)
                                                              Dim mnuModify As ToolStripMenuItem = CType(CType(CType(f.Controls.Find("menuStrip1", True).Single(), MenuStrip).Items("EditToolStripMenuItem"), ToolStripMenuItem).DropDownItems("ModifyToolStripMenuItem"), ToolStripMenuItem)
                                                              Dim txtQuestion As Control = f.Controls.Find("txtBxQuestion", True).Single()
                                                              ' Nodes(0) and Nodes(1) are the first two questions
                                                              ' in the Planets folder.
                                                              tvwQuestions.SelectedNode = tvwQuestions.Nodes("Planets").Nodes(0)
                                                              mnuModify.DropDownItems("tsModifyQuestion").PerformClick()
                                                              txtQuestion.Text = "Which planet is the hottest?"
                                                              ' A key press is raised after the text change so the
                                                              ' library treats the question as edited and asks
                                                              ' about saving when another question is picked.
                                                              Raise(txtQuestion, "KeyDown", New KeyEventArgs(Keys.T))
                                                              ' Picking the second question asks whether to save
                                                              ' the first. No drops the first question's edit.
                                                              Using objNo As New DialogAnswerer(DialogResult.No)
                                                                  objNo.Seen.Add(f)
                                                                  tvwQuestions.SelectedNode = tvwQuestions.Nodes("Planets").Nodes(1)
                                                              End Using
                                                              mnuModify.DropDownItems("tsModifyQuestion").PerformClick()
                                                              txtQuestion.Text = "Which planet has the most moons?"
                                                              Raise(f.Controls.Find("btnUpdate", True).Single(), "Click")
                                                              lstUpdated = File.ReadAllLines(strPlanets)
                                                          End Sub)
                Raise(AttributeOf(frmEditor, "Question Library").mdtLinkLabel, "Click")
            End Using
            ' The first question's line is unchanged because of the No. The second question's new
            ' text is written with its two choices.
            Assert.Contains("Which planet is closest to the Sun?,3,Mercury,Venus,Earth", lstUpdated)
            Assert.Contains("Which planet has the most moons?,2,Jupiter,Mars", lstUpdated)
        Finally
            CloseEditor(frmEditor)
            objLibrary.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub QuestionAndChoiceWithACommaAreReadBackFromTheLibrary()
        Start()
        Dim objLibrary As New PlanetsLibrary(RunFolder)
        Dim frmEditor As frmInteractionEditor = OpenScreen(WorkingCopy("ImageHotspot.xml"), "Question")
        Dim lstQuestions As New List(Of String)
        Try
            ' The user gives a question and one of its choices a comma and presses Update; then
            ' launches the library again.
            Using New DialogAnswerer(DialogResult.Cancel, Sub(f)
                                                              If Not TypeOf f Is frmQuestionLibrary Then Exit Sub
                                                              Dim tvwQuestions As TreeView = CType(f.Controls.Find("gblQuestionTreeView", True).Single(), TreeView)
                                                              Dim mnuModify As ToolStripMenuItem = CType(CType(CType(f.Controls.Find("menuStrip1", True).Single(), MenuStrip).Items("EditToolStripMenuItem"), ToolStripMenuItem).DropDownItems("ModifyToolStripMenuItem"), ToolStripMenuItem)
                                                              tvwQuestions.SelectedNode = tvwQuestions.Nodes("Planets").Nodes(0)
                                                              mnuModify.DropDownItems("tsModifyQuestion").PerformClick()
                                                              ' The comma in the question must not be taken as a
                                                              ' field separator when the line is read back.
                                                              f.Controls.Find("txtBxQuestion", True).Single().Text = "Which planet, after the Moon, is brightest?"
                                                              ' Option1 is the control of the second choice: the
                                                              ' read-back shows Mercury, then this text, then
                                                              ' Earth.
                                                              CType(f.Controls.Find("Option1", True).Single(), OptionControl).TextValue = "Venus, the morning star"
                                                              Raise(f.Controls.Find("btnUpdate", True).Single(), "Click")
                                                          End Sub)
                Raise(AttributeOf(frmEditor, "Question Library").mdtLinkLabel, "Click")
            End Using
            Using New DialogAnswerer(DialogResult.Cancel, Sub(f)
                                                              If Not TypeOf f Is frmQuestionLibrary Then Exit Sub
                                                              ' Nodes.Find with False searches only the top level
                                                              ' for the Planets folder. Each question node's Tag
                                                              ' holds its Question.
                                                              For Each objNode As TreeNode In CType(f.Controls.Find("gblQuestionTreeView", True).Single(), TreeView).Nodes.Find("Planets", False).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)())
                                                                  ' Each entry is the node text and its options joined
                                                                  ' with |, a character the texts do not contain.
                                                                  lstQuestions.Add(String.Join("|", {objNode.Text}.Concat(CType(objNode.Tag, Question).OptionList)))
                                                              Next
                                                          End Sub)
                Raise(AttributeOf(frmEditor, "Question Library").mdtLinkLabel, "Click")
            End Using
            Assert.Equal({"Which planet, after the Moon, is brightest?|Mercury|Venus, the morning star|Earth", "Which planet has the largest moon?|Jupiter|Mars"}, lstQuestions)
        Finally
            CloseEditor(frmEditor)
            objLibrary.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ImportingATakenFolderTwiceGivesEachCopyItsOwnName()
        Start()
        Dim objLibrary As New PlanetsLibrary(RunFolder)
        ' The CSV is imported from the run folder's copy, not from the library's own file.
        Dim strPlanets As String = Path.Combine(RunFolder, "ProgramData", "Raptivity", "Question Library", "Planets.CSV")
        Dim frmEditor As frmInteractionEditor = OpenScreen(WorkingCopy("ImageHotspot.xml"), "Question")
        Dim lstFolders As List(Of String) = Nothing
        Try
            ' Import from CSV of Planets.csv, twice, with the folder Planets in the library.
            Using New DialogAnswerer(DialogResult.Cancel, Sub(f)
                                                              If Not TypeOf f Is frmQuestionLibrary Then Exit Sub
                                                              Dim mnuOptions As ToolStripMenuItem = CType(CType(f.Controls.Find("menuStrip1", True).Single(), MenuStrip).Items("OptionsToolStripMenuItem"), ToolStripMenuItem)
                                                              ' Planets.csv is imported twice while a Planets
                                                              ' folder exists. The first copy should be named Copy
                                                              ' (1), the second Copy (2).
                                                              For Each intTime As Integer In {1, 2}
                                                                  Using objOpen As New DialogAnswerer(DialogResult.OK, Sub(d) AnswerFileDialog(d, strPlanets))
                                                                      objOpen.Seen.Add(f)
                                                                      mnuOptions.DropDownItems("ImportToolStripMenuItem").PerformClick()
                                                                  End Using
                                                              Next
                                                              ' Only the top-level folder names are collected.
                                                              lstFolders = CType(f.Controls.Find("gblQuestionTreeView", True).Single(), TreeView).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToList()
                                                          End Sub)
                Raise(AttributeOf(frmEditor, "Question Library").mdtLinkLabel, "Click")
            End Using
            ' Assert.Single with a value checks that the name occurs exactly once.
            Assert.Single(lstFolders, "Copy (1) of Planets")
            Assert.Contains("Copy (2) of Planets", lstFolders)
            Assert.True(File.Exists(Path.Combine(objLibrary.Folder, "Copy (2) of Planets.CSV")))
        Finally
            CloseEditor(frmEditor)
            ' The copies are deleted here because Dispose removes the whole folder only when it
            ' created it.
            For Each strCopy As String In Directory.GetFiles(objLibrary.Folder, "Copy (*) of Planets.CSV")
                File.Delete(strCopy)
            Next
            objLibrary.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub CropDraggedInTheImageEditorSavesTheWholeSelection()
        Start()
        ' 200 by 150 pixels: the left half red, the right half blue.
        Using objBitmap As New Drawing.Bitmap(200, 150)
            Using g As Drawing.Graphics = Drawing.Graphics.FromImage(objBitmap)
                g.Clear(Drawing.Color.Red)
                g.FillRectangle(Drawing.Brushes.Blue, 100, 0, 100, 150)
            End Using
            objBitmap.Save(Path.Combine(WorkFolder, "mars.png"), Drawing.Imaging.ImageFormat.Png)
        End Using
        ' mars.png was saved in WorkFolder, and that folder is the picture path the image editor
        ' is given.
        Utils.mgstrPicturePath = WorkFolder & "\"
        ' The image editor is given fresh undo and redo stacks, so entries left by other tests
        ' play no part.
        Utils.UndoStack = New Stack()
        Utils.RedoStack = New Stack()
        Dim strCrop As String = Path.Combine(WorkFolder, Guid.NewGuid().ToString("N") & ".png")
        ' As the media dialog's Edit Image opens it: Crop, a drag from the corner to 140 by 120, Save.
        Using frmEditor As New frmImageEditor With {.FileName = "mars.png"}
            Using New DialogAnswerer(DialogResult.OK, Sub(f)
                                                          ' The image editor is the modal form here. Any other
                                                          ' form is closed with OK.
                                                          If Not f Is frmEditor Then Exit Sub
                                                          Dim picImage As Control = f.Controls.Find("cropPictureBox", True).Single()
                                                          Raise(f.Controls.Find("btnCropImage", True).Single(), "Click")
                                                          ' The drag starts at 0,0, the picture's corner.
                                                          Raise(picImage, "MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                                                          For Each intStep As Integer In {60, 100, 120, 140}
                                                              ' The mouse moves to x = 60, 100, 120, 140 with y =
                                                              ' x × 6 \ 7, which is 51, 85, 102 and 120, so the
                                                              ' drag ends at 140 by 120.
                                                              Raise(picImage, "MouseMove", New MouseEventArgs(MouseButtons.Left, 0, intStep, intStep * 6 \ 7, 0))
                                                          Next
                                                          ' The save dialog gets the crop's path. The editor
                                                          ' is marked as seen so that it stays open meanwhile.
                                                          Using objSave As New DialogAnswerer(DialogResult.OK, Sub(d) AnswerFileDialog(d, strCrop))
                                                              objSave.Seen.Add(f)
                                                              Raise(f.Controls.Find("btnSave", True).Single(), "Click")
                                                          End Using
                                                      End Sub)
                ' The outer answerer closes the editor with OK once the handler returns, and
                ' ShowDialog reports that answer.
                Assert.Equal(DialogResult.OK, frmEditor.ShowDialog())
            End Using
            Assert.Equal(strCrop, frmEditor.CroppedFileName)
        End Using
        Using objCrop As New Drawing.Bitmap(strCrop)
            Assert.Equal(New Drawing.Size(140, 120), objCrop.Size)
            ' The last row and column of the selection are in the picture, not left empty.
            Assert.Equal(Drawing.Color.Blue.ToArgb(), objCrop.GetPixel(139, 119).ToArgb())
            ' 10,110 lies in the left half of the original, so it must be red.
            Assert.Equal(Drawing.Color.Red.ToArgb(), objCrop.GetPixel(10, 110).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub ImageEditorStaysOpenWhenItsSaveFails()
        Start()
        Using objBitmap As New Drawing.Bitmap(20, 10)
            objBitmap.Save(Path.Combine(WorkFolder, "moon.png"), Drawing.Imaging.ImageFormat.Png)
        End Using
        Utils.mgstrPicturePath = WorkFolder & "\"
        Utils.UndoStack = New Stack()
        Utils.RedoStack = New Stack()
        ' A folder of the name the picture is saved under: the picture cannot be written there.
        Dim strTaken As String = Path.Combine(WorkFolder, Guid.NewGuid().ToString("N") & ".png")
        ' A directory at the target path makes writing the picture there fail.
        Directory.CreateDirectory(strTaken)
        ' Abort is only a starting value. The handler overwrites it with what the form holds after
        ' Save.
        Dim enmAfterSave As DialogResult = DialogResult.Abort
        Using frmEditor As New frmImageEditor With {.FileName = "moon.png"}
            ' The outer answerer closes the editor with Cancel afterwards.
            Using New DialogAnswerer(DialogResult.Cancel, Sub(f)
                                                              If Not f Is frmEditor Then Exit Sub
                                                              Using objSave As New DialogAnswerer(DialogResult.OK, Sub(d) AnswerFileDialog(d, strTaken))
                                                                  objSave.Seen.Add(f)
                                                                  Raise(f.Controls.Find("btnSave", True).Single(), "Click")
                                                              End Using
                                                              ' The value is read before the outer answerer sets
                                                              ' it. None means the failed save did not close the
                                                              ' editor.
                                                              enmAfterSave = f.DialogResult
                                                          End Sub)
                frmEditor.ShowDialog()
            End Using
        End Using
        Assert.Equal(DialogResult.None, enmAfterSave)
    End Sub

    ''' <summary>A working copy of a sample definition with one piece of its text replaced (encrypted, as shipped).</summary>
    Private Function EditedCopy(ByVal pstrIDX As String, ByVal pstrOld As String, ByVal pstrNew As String) As String
        ' LoadXML reads the encrypted working copy into a document, and its text is then edited as
        ' a string.
        Dim strText As String = Utils.LoadXML(WorkingCopy(pstrIDX)).OuterXml
        ' The text to replace must be present, so a changed sample fails here instead of quietly
        ' giving an unchanged copy.
        Assert.Contains(pstrOld, strText)
        Dim strFile As String = WorkFolder & "\" & Guid.NewGuid().ToString("N") & ".dll"
        ' The text is encrypted again with EncryptIDX so the editor opens it as it opens shipped
        ' definitions.
        Call New FusionCryptoLayer.FusionCryptography().EncryptIDX(strText.Replace(pstrOld, pstrNew), strFile)
        Return strFile
    End Function

    <Fact>
    Public Sub ChoiceCheckedInAListOfNoSelectionYetIsStored()
        ' Spot Effects with no selection yet; the user checks its third effect.
        Dim strFile As String = EditedCopy("ImageHotspot.xml", "value=""1%%$%%0%%$%%0"" defaultvalue=""1%%$%%0%%$%%0""", "value="""" defaultvalue=""""")
        Dim frmEditor As frmInteractionEditor = OpenScreen(strFile, "Image")
        Try
            Dim objEffects As Attribute = AttributeOf(frmEditor, "Spot Effects")
            ' Index 2 is the third effect.
            objEffects.mlstListBox.SetItemChecked(2, True)
            ' Entries are separated by %%$%%. Checking the third effect from an empty value gives
            ' two empty entries and then 1.
            Assert.Equal({"", "", "1"}, objEffects.AttributeValue.Split({"%%$%%"}, StringSplitOptions.None))
        Finally
            CloseEditor(frmEditor)
        End Try
    End Sub

    <Fact>
    Public Sub EmptiedOptionReachesEveryListThatDependsOnIt()
        ' Two effects named by the user, which a list of no selection yet and a drop-down offer.
        Start()
        ' The test's own data types file is the pack's file with two choice types added, one shown
        ' as a ComboBox and one as a ListBox.
        Dim strTypes As String = WorkFolder & "\" & Guid.NewGuid().ToString("N") & ".dll"
        File.WriteAllText(strTypes, File.ReadAllText(RunFolder & "\IM_Packs\Essential Pack\IDX\ParameterDataTypes.dll").Replace("</ParameterDataTypes>",
            "<DataType name=""VariableChoice"" type=""choiceOfValues"" help=""One of the options."" displayControl=""ComboBox"" />" &
            "<DataType name=""VariableMultipleChoice"" type=""choiceOfValues"" help=""Any of the options."" displayControl=""ListBox"" /></ParameterDataTypes>"))
        ' Effect 1 and Effect 2 belong to the Effects relation. The two new attributes depend on
        ' it, and their choices are joined with %%$%%.
        Dim strFile As String = EditedCopy("ImageHotspot.xml", "choices=""Glow,Pulse,Zoom""></Attribute>", "choices=""Glow,Pulse,Zoom""></Attribute>" &
            "<Attribute name=""Effect 1"" type=""String"" source=""User"" value=""Glow"" help=""An effect."" mandatory=""False"" relation=""Effects"" relationindex=""1"">Glow</Attribute>" &
            "<Attribute name=""Effect 2"" type=""String"" source=""User"" value=""Pulse"" help=""An effect."" mandatory=""False"" relation=""Effects"" relationindex=""2"">Pulse</Attribute>" &
            "<Attribute name=""Shown Effects"" type=""VariableMultipleChoice"" source=""User"" value="""" help=""The effects shown."" mandatory=""False"" choices=""Glow%%$%%Pulse"" dependenton=""Effects""></Attribute>" &
            "<Attribute name=""First Effect"" type=""VariableChoice"" source=""User"" value=""Glow"" help=""The effect shown first."" mandatory=""False"" choices=""Glow%%$%%Pulse"" dependenton=""Effects""></Attribute>")
        ' The test's data types file is passed so that the two new types can be resolved.
        Dim frmEditor As frmInteractionEditor = ShowScreen(OpenEditor(strFile, strTypes), "Image")
        Try
            ' The user empties the second effect.
            Dim objEffect As Attribute = AttributeOf(frmEditor, "Effect 2")
            ' Enter, emptying the text, then Leave: the change is committed as the user's editing
            ' would commit it.
            Raise(objEffect.mtxtTextBox, "Enter")
            objEffect.mtxtTextBox.Text = ""
            Raise(objEffect.mtxtTextBox, "Leave")
            ' The emptied option leaves an empty entry in its place, so the other choices keep
            ' their positions.
            Assert.Equal("Glow%%$%%", AttributeOf(frmEditor, "Shown Effects").AttributeChoices)
            Dim objFirst As Attribute = AttributeOf(frmEditor, "First Effect")
            Assert.Equal("Glow%%$%%", objFirst.AttributeChoices)
            ' The drop-down keeps the second position, but shows it as not available.
            Assert.Equal("This option is not available", objFirst.mcboComboBox.Items(1))
        Finally
            CloseEditor(frmEditor)
        End Try
    End Sub

    ''' <summary>The question library the install leaves in the common application data folder, with the
    ''' run folder's Planets.CSV in it; Dispose leaves the folder as it was found.</summary>
    Private Class PlanetsLibrary
        Implements IDisposable
        ''' <summary>
        ''' The library lives under the common application data folder, and the file name
        ''' Planets.CSV is fixed.
        ''' </summary>
        Public ReadOnly Folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Raptivity", "Question Library")
        Public ReadOnly Planets As String = Path.Combine(Folder, "Planets.CSV")
        ''' <summary>
        ''' Field initialisers run before the constructor body, so both flags record the state from
        ''' before the copy.
        ''' </summary>
        Private ReadOnly blnLeft As Boolean = File.Exists(Planets), blnMade As Boolean = Not Directory.Exists(Folder)

        Public Sub New(ByVal strRunFolder As String)
            Directory.CreateDirectory(Folder)
            ' Overwrite replaces any Planets.CSV that is already present.
            File.Copy(Path.Combine(strRunFolder, "ProgramData", "Raptivity", "Question Library", "Planets.CSV"), Planets, True)
        End Sub

        ''' <summary>
        ''' If this object created the folder, the whole folder is deleted. Otherwise only
        ''' Planets.CSV is deleted, and only if it was not there before.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If blnMade Then
                Directory.Delete(Folder, True)
            ElseIf Not blnLeft Then
                File.Delete(Planets)
            End If
        End Sub
    End Class
End Class
