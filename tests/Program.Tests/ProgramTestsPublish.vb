Imports Xunit

''' <summary>Publish from the main window, run as those of ProgramTests are.</summary>
Public Class ProgramTestsPublish

    ''' <summary>
    ''' Each publish wrote, in the folder the dialog showed (under the interactivity's Publish
    ''' folder, or in Publish under a folder picked with Browse), the files named, and its page
    ''' names the interactivity's script, size and movie (the parts of strPage, separated by |).
    ''' </summary>
    Private Sub AssertPublished(ByVal lstLines As List(Of KeyValuePair(Of String, String)), ByVal strKey As String, ByVal strFolder As String, ByVal astrFiles() As String, ByVal strPage As String)
        Assert.EndsWith(strFolder, RunFolder.Value(lstLines, strKey & "Shown"))
        Dim astrWritten() As String = RunFolder.Value(lstLines, strKey & "Files").Split("|"c)
        For Each strFile As String In astrFiles
            Assert.Contains(strFile, astrWritten)
        Next
        For Each strPart As String In strPage.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Contains(strPart, RunFolder.Value(lstLines, strKey & "Page"))
        Next
    End Sub

    <Fact>
    Public Sub PublishFromTheDialogWritesWhereItShowsUnderTheInteractivitysName()
        Dim lstLines = RunFolder.Run("PublishShown")
        Assert.Equal("Multiple files", RunFolder.Value(lstLines, "outputType"))
        Dim strPage As String = "src=""PeruQuiz.js""|WIDTH=780 HEIGHT=500|movie VALUE=""QuizQuestion.swf"""
        AssertPublished(lstLines, "mfo", "/Work/PeruQuiz/Publish/MFO_AS2", {"PeruQuiz.html", "Assets/PeruQuiz.js", "Assets/QuizQuestion.swf"}, "src=""Assets/PeruQuiz.js""|WIDTH=780 HEIGHT=500|movie VALUE=""Assets/QuizQuestion.swf""")
        AssertPublished(lstLines, "scorm12", "/Work/PeruQuiz/Publish/SCORM1_2_AS2", {"imsmanifest.xml", "PeruQuiz.html", "PeruQuiz.js", "QuizQuestion.swf", "APIWrapper.js"}, strPage)
        Assert.Contains(New KeyValuePair(Of String, String)("scorm12Names", "identifier=""MANIFEST_PeruQuiz"""), lstLines)
        AssertPublished(lstLines, "aicc", "/Work/PeruQuiz/Publish/AICC_AS2", {"PeruQuiz.crs", "PeruQuiz.au", "PeruQuiz.des", "PeruQuiz.cst", "PeruQuiz.html", "QuizQuestion.swf"}, strPage)
        Assert.Equal("Course_Title=PeruQuiz", RunFolder.Value(lstLines, "aiccNames"))
        Assert.Contains("""AiccIndex.html"",""10""", IO.File.ReadAllText(RunFolder.Value(lstLines, "aiccShown") & "/PeruQuiz.au"))
        AssertPublished(lstLines, "javascript", "/Work/PeruQuiz/Publish/JavaScript_Tracking_AS2", {"PeruQuiz.html", "PeruQuiz.js", "QuizQuestion.swf"}, strPage)
    End Sub

    <Fact>
    Public Sub Html5SingleFileAndTinCanFromTheMainWindowWriteTheirFiles()
        Dim lstLines = RunFolder.Run("PublishTextSlide")
        ' The preview of an HTML5 interactivity copies its model's HTML5 files beside it.
        Assert.Equal("TextSlide.css|TextSlide_activity.js|TextSlide_background.png|TextSlide_defaults.xml|TextSlide_player.js", RunFolder.Value(lstLines, "html5Copied"))
        Assert.Equal("True", RunFolder.Value(lstLines, "html5Offered"))
        AssertPublished(lstLines, "html5", "/Work/Slide1/Publish/HTML5", {"Slide1.html", "Slide1.xml", "TextSlide_player.js", "TextSlide_activity.js", "TextSlide.css", "LMSTracking.js"}, "xmlPath = ""Slide1.xml""|src=""TextSlide_activity.js""|src=""TextSlide_player.js""")
        Assert.Equal("Single file", RunFolder.Value(lstLines, "outputType"))
        AssertPublished(lstLines, "single", "/Work/Slide1/Publish/SFO_AS2", {"Slide1.swf"}, "")
        Assert.Equal("True", RunFolder.Value(lstLines, "rbtTincan"))
        AssertPublished(lstLines, "tincan", "/Work/Slide1/Publish/TinCan_AS2", {"tincan.xml", "Slide1.html", "Slide1.swf", "TincanFunctions.js"}, "WIDTH=780 HEIGHT=500|movie VALUE=""Slide1.swf""")
        Assert.Equal("<launch lang=""en-us"">Slide1.html", RunFolder.Value(lstLines, "tincanNames"))
    End Sub

    ''' <summary>
    ''' To a folder picked with Browse, Mobile (File, Publish as Flash) writes its page
    ''' beside the movie, and HTML5 with SCORM 1.2 or JavaScript tracking (the toolbar's chooser)
    ''' has the tracking scripts in its page, as at the default location.
    ''' </summary>
    <Fact>
    Public Sub PublishToABrowsedFolderWritesThePageThereWithItsTracking()
        Dim lstLines = RunFolder.Run("PublishBrowsed")
        AssertPublished(lstLines, "mobile", "/home/pub", {"Slide1.html", "Slide1.swf"}, "WIDTH=780 HEIGHT=500|movie VALUE=""Slide1.swf""")
        AssertPublished(lstLines, "scorm12", "/home/pub", {"imsmanifest.xml", "Slide1.html", "TextSlide_player.js", "SCOFunctions.js", "APIWrapper.js"}, "src=""TextSlide_player.js""|src=""./LMSTracking.js""|src=""./SCOFunctions.js""|src=""./APIWrapper.js""")
        AssertPublished(lstLines, "javascript", "/home/pub", {"Slide1.html", "LMSTracking.js"}, "src=""TextSlide_player.js""|src=""./LMSTracking.js""")
    End Sub
End Class
