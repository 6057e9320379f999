Imports Xunit

''' <summary>The main window as a user meets it, run as the tests of ProgramTests are.</summary>
Public Class MainWindowTests

    <Fact>
    Public Sub StartPageShowsOnceTheMainWindowShowsAndAfterAClose()
        Dim lstLines = RunFolder.Run("StartPage")
        ' This is reported before NewQuiz, and the start page must be the topmost control at its
        ' centre, not merely visible.
        Assert.Equal("True", RunFolder.Value(lstLines, "startPage"))
        Assert.Equal("Quiz Question - Untitled1", RunFolder.Value(lstLines, "editor"))
        ' This is reported after File, Close, with the Quiz Question open.
        Assert.Equal("True", RunFolder.Value(lstLines, "afterClose"))
        ' The stand-in server's ad, newer than the one the install leaves, is kept and shown.
        Assert.Equal("2", RunFolder.Value(lstLines, "adVersion"))
        ' Read from the start-up form's label after a one-second pump.
        Assert.Equal("An update ad from the stand-in server.", RunFolder.Value(lstLines, "adShown"))
    End Sub

    <Fact>
    Public Sub RecentFileOpensAsTheFirstActionAndClosesWithoutAsking()
        Dim lstLines = RunFolder.Run("RecentFirst")
        ' This line comes from the earlier SaveQuiz process, whose output SaveEarlier passes on:
        ' the preview button stayed on screen after that save.
        Assert.Equal("True", RunFolder.Value(lstLines, "previewAfterSave"))
        Assert.Equal("Quiz1", RunFolder.Value(lstLines, "recentItem"))
        Assert.Equal("Quiz Question - Quiz1", RunFolder.Value(lstLines, "opened"))
        ' Dialogs records every message box text, and none may appear while the recent file opens.
        Assert.DoesNotContain(lstLines, Function(l) l.Key = "openMessage")
        Assert.Equal("(none)", RunFolder.Value(lstLines, "closed"))
        Assert.DoesNotContain(lstLines, Function(l) l.Key = "closeMessage")
    End Sub

    <Fact>
    Public Sub AChangedInteractivityStillAsksOnCloseAndExit()
        Dim lstLines = RunFolder.Run("EditedAsks")
        ' Both prompts are answered Cancel ("Cancel*"), so the interactivity stays open, as
        ' stillOpen shows.
        Assert.Equal("Do you want to save the changes to this interaction?", RunFolder.Value(lstLines, "closeMessage"))
        Assert.Equal("Do you want to save the Quiz1 interactivity? If you choose No, the changes will be lost.", RunFolder.Value(lstLines, "exitMessage"))
        Assert.Equal("Quiz Question - Quiz1", RunFolder.Value(lstLines, "stillOpen"))
    End Sub

    <Fact>
    Public Sub CancelAtTheSavePromptOfARecentFileKeepsTheChangedOneOpen()
        Dim lstLines = RunFolder.Run("RecentCancelled")
        ' Opening the recent file over the changed new one asks first, and Cancel must keep that
        ' edit.
        Assert.Equal("Do you want to save the Untitled1 interactivity? If you choose No, it will be discarded.", RunFolder.Value(lstLines, "openMessage"))
        Assert.Equal("Quiz Question - Untitled1", RunFolder.Value(lstLines, "stillOpen"))
        Assert.Equal("Which planet has rings?", RunFolder.Value(lstLines, "question"))
    End Sub

    <Fact>
    Public Sub AColourThemeFromTheEditorsToolbarSetsItsColours()
        Dim lstLines = RunFolder.Run("ColourTheme")
        ' DropDownItems(1), the second theme, is the one the scenario clicks.
        Assert.Equal("Default|Ocean", RunFolder.Value(lstLines, "themes"))
        ' The Background Color before and after the theme, joined by a space.
        Assert.Equal("#FFFFFF #DCEEFB", RunFolder.Value(lstLines, "background"))
        Assert.Equal("#0B4F8A", RunFolder.Value(lstLines, "feedback"))
    End Sub

    <Fact>
    Public Sub TheViewAndSettingsPanelsOpenedAgainShowWhatIsInForce()
        Dim lstLines = RunFolder.Run("ViewTwice")
        ' Each line gives DefaultView, Left and the panel side as the View form opens, so the
        ' second opening must show the choices made in the first.
        Assert.Equal({"False False Right", "True True Left"}, lstLines.Where(Function(l) l.Key = "viewShown").Select(Function(l) l.Value))
        Assert.Equal({"False", "True"}, lstLines.Where(Function(l) l.Key = "globalShown").Select(Function(l) l.Value))
    End Sub

    <Fact>
    Public Sub NewOnAFirstRunListsNoFrequentlyUsedModel()
        Dim lstLines = RunFolder.Run("FirstNew")
        Assert.Equal("True", RunFolder.Value(lstLines, "newShown"))
        ' ReportFrequent writes one line for each visible frequently used link.
        Assert.DoesNotContain(lstLines, Function(l) l.Key = "frequent")
    End Sub
End Class
