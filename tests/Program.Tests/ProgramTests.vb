Imports System.IO
Imports Everest
Imports Xunit

''' <summary>
''' The start of the program: the licence check ends it without a licence; the server
''' settings of the network edition; the recent and opened interactivities.
''' </summary>
Public Class ProgramTests

    ''' <summary>
    ''' The StartApp scenario makes a new ApplicationController, runs its "StartApp" command and
    ''' answers every dialog No. The main window object gets made, yet the licence refusal keeps it
    ''' from being shown and the command returns False.
    ''' </summary>
    <Fact>
    Public Sub StartWithoutLicenceShowsTheRefusalAndNeverOpensTheMainWindow()
        ' Run first lays the run folder out again and deletes License.dat, so no licence from an
        ' earlier scenario is found. Value gives the last value of a key, or Nothing when the key
        ' never came.
        Dim lstLines = RunFolder.Run("StartApp")
        Assert.Equal("True", RunFolder.Value(lstLines, "refused"))
        Assert.Equal("True", RunFolder.Value(lstLines, "mainMade"))
        Assert.Equal("False", RunFolder.Value(lstLines, "mainShown"))
        ' "result" is the command's return value as text, so "False" means ExecuteCommand reported
        ' that the start failed.
        Assert.Equal("False", RunFolder.Value(lstLines, "result"))
    End Sub

    ''' <summary>
    ''' Runs in the test process itself, with no child scenario.
    ''' </summary>
    <Fact>
    Public Sub ServerSettingsAreSavedAndParsedAndABadAddressIsRefused()
        ' A new GUID folder under the temp path means the file is absent at first and no two runs
        ' share it. The folder is not created here, so the save below must succeed on a path whose
        ' folder does not exist yet.
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "program-tests-" & Guid.NewGuid().ToString("N"), "SeverSettings.xml")
        Dim objSettings As New ServerSettings With {.ServerXml = strFile}
        ' With no file yet, parsing reports False rather than throwing.
        Assert.False(objSettings.ParseServerXML())
        objSettings.IPAddress = "127.0.0.1"
        objSettings.MachineName = "licenceserver"
        objSettings.IsRemote = True
        Assert.True(objSettings.SaveServerXml())

        ' A second instance reads the file back, so the asserted values come from what was saved
        ' and not from the first object's fields.
        Dim objRead As New ServerSettings With {.ServerXml = strFile}
        Assert.True(objRead.ParseServerXML())
        Assert.Equal("127.0.0.1", objRead.IPAddress)
        Assert.Equal("licenceserver", objRead.MachineName)
        Assert.True(objRead.IsRemote)

        Assert.True(objRead.ValidateIPAddress("192.168.0.10"))
        ' The bad forms are an octet over 255, three parts, five parts, letters, an empty part and
        ' the empty string. strBad is the assertion's message, so a failure names the address.
        For Each strBad As String In {"256.1.1.1", "10.0.0", "10.0.0.1.5", "a.b.c.d", "10..0.1", ""}
            Assert.False(objRead.ValidateIPAddress(strBad), strBad)
        Next
        ' Names under .invalid never resolve, so a failed lookup must give an empty string rather
        ' than throw.
        Assert.Equal("", objRead.GetIpAddressFromMachineName("no-such-host.invalid"))
    End Sub

    ''' <summary>
    ''' The scenario saves Quiz1 to Quiz5 and then Quiz3 again through
    ''' UpdateRecentInteractivitiesFile. Newest first, that gives Quiz5|Quiz4|Quiz3|Quiz2, with
    ''' Quiz1 dropped at four. The second Quiz3 moves to the front instead of appearing twice.
    ''' </summary>
    <Fact>
    Public Sub RecentListKeepsTheLastFourNewestFirstAndOpenedListRemoves()
        Dim lstLines = RunFolder.Run("RecentList")
        Assert.Equal("Quiz3|Quiz5|Quiz4|Quiz2", RunFolder.Value(lstLines, "recent"))
        ' Remove must return True and leave the opened list empty when SelectedInteractivity is
        ' Quiz5's folder and the list holds Quiz5's .int file.
        Assert.Equal("True", RunFolder.Value(lstLines, "removed"))
        ' RemoveUntiteled must return True and delete the untitled1 folder together with its
        ' Activities subfolder.
        Assert.Equal("True", RunFolder.Value(lstLines, "untitledDiscarded"))
    End Sub

    ''' <summary>
    ''' PickQuizQuestion answers the media explorer: Essential Pack, Questions, then the Quiz
    ''' Question tile.
    ''' </summary>
    <Fact>
    Public Sub Job1NewFromTheMediaExplorerOpensUntitled1InTheEditor()
        Dim lstLines = RunFolder.Run("NewFromExplorer")
        Assert.Equal("Untitled1", RunFolder.Value(lstLines, "name"))
        Assert.EndsWith("Untitled1", RunFolder.Value(lstLines, "folder"))
        ' Status 0 is that of a new, unsaved interactivity; one opened from its file reports 1
        ' (Job 3).
        Assert.Equal("0", RunFolder.Value(lstLines, "status"))
        Assert.Equal("True", RunFolder.Value(lstLines, "file"))
        ' The model's DLL has to be copied into the Activities folder of the new working folder.
        Assert.Equal("True", RunFolder.Value(lstLines, "activity"))
        ' The editor's title is the model name, " - ", then the interactivity name.
        Assert.Equal("Quiz Question - Untitled1", RunFolder.Value(lstLines, "editorTitle"))
        Assert.Equal("True", RunFolder.Value(lstLines, "editorShown"))
    End Sub

    ''' <summary>
    ''' The scenario first adds QuizQuestion.swf to LatestUsed.dll as a save would, so the New
    ''' dialog's first frequently used button is the Quiz Question model.
    ''' </summary>
    <Fact>
    Public Sub Job2NewFromFrequentlyUsedOpensTheModelAsUntitled1()
        Dim lstLines = RunFolder.Run("NewFromFrequentlyUsed")
        Assert.Equal("Quiz Question", RunFolder.Value(lstLines, "frequent"))
        Assert.Equal("Untitled1", RunFolder.Value(lstLines, "name"))
        Assert.Equal("True", RunFolder.Value(lstLines, "activity"))
        Assert.Equal("Quiz Question - Untitled1", RunFolder.Value(lstLines, "editorTitle"))
        Assert.Equal("True", RunFolder.Value(lstLines, "editorShown"))
    End Sub

    <Fact>
    Public Sub Job4SaveWritesTheFolderEncryptedAndSaveAsMakesACopy()
        Dim lstLines = RunFolder.Run("SaveAndSaveAs")
        ' The file dialog's paths are taken in order: Quiz1 (the first Save of an untitled one),
        ' venus.png (Browse), Quiz2 (Save As), jupiter.png. There are only four titles, so the
        ' second Save asks for no name.
        Assert.Equal({"Save As", "Open", "Save As", "Open"}, lstLines.Where(Function(l) l.Key = "fileDialog").Select(Function(l) l.Value).ToArray())
        ' "Encrypted" is checked only as the Quiz1.dat file existing and its text not starting
        ' with "<", so it is not plain XML.
        Assert.Equal("True", RunFolder.Value(lstLines, "savedEncrypted"))
        Assert.Equal("True", RunFolder.Value(lstLines, "latestUsed"))
        Assert.Equal("True", RunFolder.Value(lstLines, "usageFile"))
        ' Only Quiz1 is listed, because the run folder starts fresh for each scenario.
        Assert.Equal("Quiz1", RunFolder.Value(lstLines, "recent"))
        Assert.Equal("True", RunFolder.Value(lstLines, "savedAgain"))
        Assert.Equal("True", RunFolder.Value(lstLines, "savedAs"))
        ' Save As of the saved one asks nothing: the edit goes into the new one, the old one stays
        ' as it was saved, and the buttons below the editor stay.
        Assert.Equal("Quiz2", RunFolder.Value(lstLines, "editIn"))
        ' The Preview button below the editor is still on screen after Save As.
        Assert.Equal("True", RunFolder.Value(lstLines, "previewAfterSaveAs"))
        Assert.Equal("Quiz2", RunFolder.Value(lstLines, "name"))
        Assert.Equal("Quiz Question - Quiz2", RunFolder.Value(lstLines, "editorTitle"))
        ' After each Save As, Apply Global Settings makes the editor anew from the new one (the edit
        ' stays), and a picture inserted then goes into the new one's Pics.
        Assert.Equal({"False", "True"}, lstLines.Where(Function(l) l.Key = "ringsAfterApply").Select(Function(l) l.Value).ToArray())
        ' Each picture must land only in the interactivity open when it was inserted.
        ' "jupiter.png:Quiz2" means Quiz1's Pics folder does not get the second picture.
        Assert.Equal({"venus.png:Quiz1", "jupiter.png:Quiz2"}, lstLines.Where(Function(l) l.Key = "pictureIn").Select(Function(l) l.Value).ToArray())
        ' One confirmation is shown for each of the two Apply Global Settings clicks.
        Assert.Equal({"Do you want to apply the global settings to this interaction?", "Do you want to apply the global settings to this interaction?"}, lstLines.Where(Function(l) l.Key = "message").Select(Function(l) l.Value).ToArray())
    End Sub

    ''' <summary>
    ''' After saving Quiz1, the file dialog opens Quiz1's .int file, then notes.txt, then Broken's
    ''' .int file. The scenario writes a plain text file under both of the last two names.
    ''' </summary>
    <Fact>
    Public Sub Job3OpenFromTheDialogAndTheRecentListAndRefuseOtherFiles()
        Dim lstLines = RunFolder.Run("OpenSaved")
        Assert.Equal("(none)", RunFolder.Value(lstLines, "afterClose"))
        Assert.Equal("Quiz Question - Quiz1", RunFolder.Value(lstLines, "opened"))
        ' Status 1 marks an interactivity opened from its file.
        Assert.Equal("1", RunFolder.Value(lstLines, "openedStatus"))
        ' Only the first recent entry is checked; others may follow it.
        Assert.StartsWith("Quiz1|", RunFolder.Value(lstLines, "recentItems"))
        Assert.Equal("Quiz Question - Quiz1", RunFolder.Value(lstLines, "openedFromRecent"))
        ' A file of another extension is refused; one of the extension that is no interactivity
        ' opens nothing (the error is logged).
        Assert.Equal({"Please select an interactivity file: .int"}, lstLines.Where(Function(l) l.Key = "refusal").Select(Function(l) l.Value).ToArray())
        ' Neither refused file leaves an editor shown. There is exactly one refusal, because the
        ' .int file that holds no interactivity shows no message.
        Assert.Equal("(none)", RunFolder.Value(lstLines, "afterRefusals"))
    End Sub

    ''' <summary>
    ''' Dialogs are answered No first, so Close discards the untitled one. They are answered Yes
    ''' after that, so Save goes to Save As with Quiz1.
    ''' </summary>
    <Fact>
    Public Sub Job5CloseAsksAndDiscardsAnUntitledOneAndDeleteRemovesTheFiles()
        Dim lstLines = RunFolder.Run("CloseAndDelete")
        Assert.Equal("Do you want to save the Untitled1 interactivity? If you choose No, it will be discarded.", RunFolder.Value(lstLines, "closeMessage"))
        Assert.Equal("(none)", RunFolder.Value(lstLines, "closedUntitled"))
        Assert.Equal("False", RunFolder.Value(lstLines, "untitledKept"))
        ' The saved interactivity is checked through its Activities folder under Work/Quiz1.
        Assert.Equal("True", RunFolder.Value(lstLines, "saved"))
        Assert.Equal("Do you want to delete this interactivity? Its files will be removed.", RunFolder.Value(lstLines, "deleteMessage"))
        ' Delete of the reopened Quiz1 must remove its whole folder.
        Assert.Equal("True", RunFolder.Value(lstLines, "deleted"))
        ' No editor of the deleted piece stays; the start page shows, as after a Close.
        Assert.Equal("(none) True", RunFolder.Value(lstLines, "afterDelete"))
        ' The untitled one, deleted straight after New, also leaves no editor and shows the start
        ' page.
        Assert.Equal("(none) True", RunFolder.Value(lstLines, "afterDeleteUntitled"))
    End Sub

    <Fact>
    Public Sub Job6WizardAndEditorKeepEachOthersChangesAndCloseCloses()
        Dim lstLines = RunFolder.Run("Customization")
        ' A new editor takes the place of the one shown.
        Assert.Equal("Quiz Question - Quiz1 True", RunFolder.Value(lstLines, "detailed"))
        ' The wizard's title is "Express Customization - " followed by the model name.
        Assert.Equal("Express Customization - Quiz Question", RunFolder.Value(lstLines, "wizard"))
        ' The wizard starts from the question typed in the editor (not saved), and after Finish the
        ' editor shows the wizard's question.
        Assert.Equal("Which planet has rings?", RunFolder.Value(lstLines, "wizardQuestion"))
        ' The editor's Question Text field now holds the wizard's question.
        Assert.Equal("Quiz Question - Quiz1 Which moon is the largest?", RunFolder.Value(lstLines, "afterWizard"))
        ' Close then closes without asking (nothing unsaved) and shows the start page; the file keeps
        ' the wizard's question.
        Assert.Equal("(none) True", RunFolder.Value(lstLines, "closed"))
        ' Messages are cleared just before Close, so any closeMessage line here would be a
        ' question asked by Close.
        Assert.DoesNotContain(lstLines, Function(l) l.Key = "closeMessage")
        ' Quiz1.xml holds the wizard's question, so Finish saved it to the file.
        Assert.Equal("True", RunFolder.Value(lstLines, "saved"))
    End Sub

    <Fact>
    Public Sub Job7PreviewWritesThePageAndShowsIt()
        Dim lstLines = RunFolder.Run("Preview")
        ' PreviewedOutput is named after the interactivity, and pageWritten also requires the page
        ' to refer to Untitled1.js.
        Assert.Equal("Untitled1.html", RunFolder.Value(lstLines, "page"))
        Assert.Equal("True", RunFolder.Value(lstLines, "pageWritten"))
        ' previewShown is the browser's Visible flag, a space, then its URL.
        Assert.StartsWith("True ", RunFolder.Value(lstLines, "previewShown"))
        Assert.EndsWith("Untitled1.html", RunFolder.Value(lstLines, "previewShown"))
        ' Closing the preview window leaves the editor shown.
        Assert.Equal("Quiz Question - Untitled1", RunFolder.Value(lstLines, "afterPreview"))
    End Sub

    <Fact>
    Public Sub Job8PublishFromTheToolbarChooserAndTheMenuWithThePlugInTabs()
        Dim lstLines = RunFolder.Run("Publish")
        ' The chooser offers Flash but not HTML5 for this model.
        Assert.Equal("True False", RunFolder.Value(lstLines, "chooser"))
        ' One publisher form opens from the toolbar's chooser and one from the menu's Flash
        ' publish.
        Assert.Equal(2, lstLines.Where(Function(l) l.Key = "publisher").Count())
        ' The tab texts and control types come from the plug-in DLLs that RunFolder places in
        ' Publish. Value gives the second publisher's tabs.
        Assert.Equal("Tracking:ScormAiccWorker|JavaScript Tracking:ScriptWorker", RunFolder.Value(lstLines, "tabs"))
        Assert.Equal("Multiple files", RunFolder.Value(lstLines, "outputType"))
        ' Each publish ends in the preview form, showing Quiz1.html, with its file written.
        Assert.Equal({"Quiz1.html True", "Quiz1.html True"}, lstLines.Where(Function(l) l.Key = "published").Select(Function(l) l.Value).ToArray())
    End Sub

    <Fact>
    Public Sub Job9ExportToXmlAndXlsAndImportTheXmlBack()
        Dim lstLines = RunFolder.Run("ExportImport")
        ' Export and Import are both enabled once the interactivity is saved.
        Assert.Equal("True True", RunFolder.Value(lstLines, "exportEnabled"))
        Assert.Equal("True", RunFolder.Value(lstLines, "xml"))
        Assert.Equal("True", RunFolder.Value(lstLines, "xls"))
        ' The export holds the model's default question. The scenario replaces that question with
        ' "Imported question", imports the file, saves, and then decrypts Quiz1.dat to check for
        ' the new text.
        Assert.Equal("True", RunFolder.Value(lstLines, "exported"))
        Assert.Equal("Quiz Question - Quiz1", RunFolder.Value(lstLines, "afterImport"))
        Assert.Equal("True", RunFolder.Value(lstLines, "imported"))
    End Sub

    <Fact>
    Public Sub Job10StageSizeFontAndViewSettingsAreSavedAndApplied()
        Dim lstLines = RunFolder.Run("Settings")
        ' The heights typed are 0 (refused), 200 and 400. The width keeps the stage proportion:
        ' 400 × 1.56 = 624, the ratio of 780 by 500.
        Assert.Equal("624", RunFolder.Value(lstLines, "stageWidth"))
        Assert.Equal("624x400", RunFolder.Value(lstLines, "stageSaved"))
        ' The same size is written both in Quiz1.xml's root attributes and in the .int file's
        ' Settings node.
        Assert.Equal("624x400", RunFolder.Value(lstLines, "stageSavedInt"))
        ' After reopening from the recent list, the editor's size label shows the saved size.
        Assert.Equal("(624 X 400)", RunFolder.Value(lstLines, "stageOpened"))
        ' The expected font is whatever PickFont chose (the second name, or the only one), so no
        ' particular installed font is assumed.
        Assert.Equal(RunFolder.Value(lstLines, "fontPicked") & " 14", RunFolder.Value(lstLines, "font"))
        Assert.Equal("True", RunFolder.Value(lstLines, "fontSaved"))
        Assert.Equal("True False", RunFolder.Value(lstLines, "view"))
        ' Only the height 0 is refused; 200 and 400 raise no height message.
        Assert.Equal({"The height cannot be 0."}, lstLines.Where(Function(l) l.Key = "message" AndAlso l.Value.StartsWith("The height")).Select(Function(l) l.Value))
    End Sub

    <Fact>
    Public Sub Job11UpdatesExpiryServerSettingsAboutAndSearch()
        Dim lstLines = RunFolder.Run("Extras")
        ' This scenario's licence is of the network edition, and its pack list is set before the
        ' window shows. The window then holds the updates panel and the expiry notice and offers
        ' Server Settings.
        Assert.Equal("True", RunFolder.Value(lstLines, "updates"))
        Assert.Equal("True", RunFolder.Value(lstLines, "expiry"))
        Assert.Equal("True", RunFolder.Value(lstLines, "serverMenu"))
        Assert.Equal("True", RunFolder.Value(lstLines, "serverSaved"))
        ' ReportAndClose reports About's form by its type name and then closes it.
        Assert.Contains(lstLines, Function(l) l.Key = "form" AndAlso l.Value.StartsWith("AboutBox"))
        Assert.Equal("True", RunFolder.Value(lstLines, "tpi"))
        ' Enter in the search box opens a visible search form whose SearchString is the text
        ' typed.
        Assert.Equal("quiz", RunFolder.Value(lstLines, "search"))
    End Sub

    <Fact>
    Public Sub Job11UserRegistrationGoesToTheStandInServer()
        Dim lstLines = RunFolder.Run("Registration")
        Assert.StartsWith("Stand-in server listening on http://127.0.0.1:", RunFolder.Value(lstLines, "server"))
        ' Values in the query are URL-encoded: the space becomes %20 and "@" becomes %40.
        ' SerialKey and LicenseType are the values the scenario set in Utils before showing the
        ' form.
        Assert.Contains(lstLines, Function(l) l.Key = "request" AndAlso l.Value.StartsWith("/Register.aspx?UserName=Test%20User&EmailId=test.user%40example.org&Organization=Tests&Country=France&SerialKey=TEST-0000-0000&LicenseType=Trial"))
        ' After registration, the main window opens modally; RegisterUser reports it and closes
        ' it.
        Assert.Equal("True", RunFolder.Value(lstLines, "mainAfterRegistration"))
        ' The licence file's userRegistration attribute must now read True.
        Assert.Equal("True", RunFolder.Value(lstLines, "registered"))
    End Sub


    <Fact>
    Public Sub Job12SaveAsMyExampleAndTheExplorerOfCimFiles()
        Dim lstLines = RunFolder.Run("MyExample")
        ' Save as My Template, named MyQuiz by NameExample, writes MyExamples/MyQuiz/MyQuiz.dll
        ' under the all-users IDX folder.
        Assert.Equal("True", RunFolder.Value(lstLines, "exampleFile"))
        Assert.Equal("True", RunFolder.Value(lstLines, "exampleListed"))
        Assert.Contains(lstLines, Function(l) l.Key = "message" AndAlso l.Value = "The template ""MyQuiz"" has been saved in My Examples.")
        ' New from a CIM file opens this explorer, which ReportAndClose reports and closes.
        Assert.Contains(lstLines, Function(l) l.Key = "form" AndAlso l.Value.StartsWith("MyBelrivoExplorer"))
    End Sub

    <Fact>
    Public Sub NewFromAPackNotActivatedIsRefused()
        Dim lstLines = RunFolder.Run("PackNotActivated")
        ' The pack list sets the Essential Pack as not activated before the window shows, so New
        ' from the explorer is refused.
        Assert.Equal("The pack 'Essential Pack' of this interaction model is not activated. Please activate it to create interactivities from it.", RunFolder.Value(lstLines, "message"))
        Assert.Equal("(none)", RunFolder.Value(lstLines, "editor"))
        ' No Untitled1 folder is made under the temp folder of the all-users data.
        Assert.Equal("False", RunFolder.Value(lstLines, "untitled"))
    End Sub

    <Fact>
    Public Sub SaveAsRefusesABlankOrInvalidNameAndAsksAgain()
        Dim lstLines = RunFolder.Run("EmptyName")
        ' There are three file dialog reports: the blank name, Quiz(1), and Cancel.
        Assert.Equal(3, lstLines.Where(Function(l) l.Key = "fileDialog").Count())
        Assert.All(lstLines.Where(Function(l) l.Key = "message"), Sub(l) Assert.StartsWith("The name is not valid.", l.Value))
        Assert.Equal(2, lstLines.Where(Function(l) l.Key = "message").Count())
        Assert.Equal("0", RunFolder.Value(lstLines, "status"))
        ' Neither name leaves a folder in Work.
        Assert.Equal("0", RunFolder.Value(lstLines, "workFolders"))
        Assert.Equal("Quiz Question - Untitled1", RunFolder.Value(lstLines, "editor"))
    End Sub
End Class
