Imports Xunit

''' <summary>The main window's jobs 10-14, run as those of ProgramTests are.</summary>
Public Class ProgramTests2

    <Fact>
    Public Sub Job14ExitAsksToSaveDeletesTheTemporaryFilesAndCloses()
        ' The scenario runs in a child process like the others; only its reported keys are checked
        ' here.
        Dim lstLines = RunFolder.Run("Exit")
        Assert.Equal("True", RunFolder.Value(lstLines, "tempMade"))
        Assert.Equal("Do you want to save the Untitled1 interactivity? If you choose No, it will be discarded.", RunFolder.Value(lstLines, "cancelMessage"))
        ' After the save question is answered Cancel, the main window stays open.
        Assert.Equal("True", RunFolder.Value(lstLines, "afterCancel"))
        ' Value gives the last dialog title, so this is the Save As that saves the untitled one.
        Assert.Equal("Save As", RunFolder.Value(lstLines, "fileDialog"))
        ' Saved, it is not offered again when the window closes.
        Assert.Single(lstLines, Function(l) l.Key = "exitMessage")
        Assert.Equal("True", RunFolder.Value(lstLines, "saved"))
        ' Both temporary folders are gone once the window has closed.
        Assert.Equal("False", RunFolder.Value(lstLines, "tempKept"))
        Assert.Equal("False", RunFolder.Value(lstLines, "editorTempKept"))
        Assert.Equal("True", RunFolder.Value(lstLines, "mainClosed"))
    End Sub

    <Fact>
    Public Sub Job13UndoRedoAndSpellCheckFromTheToolbarReachTheEditor()
        Dim lstLines = RunFolder.Run("UndoRedoSpell")
        Assert.Equal("True", RunFolder.Value(lstLines, "undoEnabled"))
        Assert.Equal("True", RunFolder.Value(lstLines, "undone"))
        Assert.Equal("True", RunFolder.Value(lstLines, "redoEnabled"))
        ' Redo brings back the edit with its misspelt word, which spell check then reports.
        Assert.Equal("Which planit has rings?", RunFolder.Value(lstLines, "redone"))
        Assert.Equal("planit", RunFolder.Value(lstLines, "misspelt"))
        ' The expected text is built from the reported suggestion, so the test does not depend on
        ' a dictionary's first suggestion.
        Assert.Equal("Which " & RunFolder.Value(lstLines, "suggestion") & " has rings?", RunFolder.Value(lstLines, "spellChecked"))
        Assert.Equal("Spell check is complete.", RunFolder.Value(lstLines, "message"))
    End Sub

    <Fact>
    Public Sub Job12SaveAsMyExampleUnderATakenNameReplacesIt()
        Dim lstLines = RunFolder.Run("MyExampleReplaced")
        Assert.Equal("True", RunFolder.Value(lstLines, "offered"))
        Assert.Equal("True", RunFolder.Value(lstLines, "example"))
        ' After the replacement, the example's name is listed once, not twice.
        Assert.Equal("1", RunFolder.Value(lstLines, "listed"))
        Dim astrMessages() As String = lstLines.Where(Function(l) l.Key = "message").Select(Function(l) l.Value).ToArray()
        Assert.Equal(3, astrMessages.Length)
        ' The second of the three messages, at index 1, is the name-taken question.
        Assert.StartsWith("An example with this name already exists.", astrMessages(1))
    End Sub

    <Fact>
    Public Sub Job12NewFromACIMFileMakesUntitled1OfItsContent()
        Dim lstLines = RunFolder.Run("NewFromCIM")
        Assert.Equal("True", RunFolder.Value(lstLines, "offered"))
        Assert.Equal("Quiz.cim", RunFolder.Value(lstLines, "cimPath"))
        Assert.Equal("Express Customization - Quiz Question", RunFolder.Value(lstLines, "wizard"))
        ' The name and its status 0 show a new, unsaved Untitled1 made from the CIM file.
        Assert.Equal("Untitled1 0", RunFolder.Value(lstLines, "name"))
        Assert.Equal("True", RunFolder.Value(lstLines, "activity"))
        Assert.Equal("QuizQuestion.swf False", RunFolder.Value(lstLines, "opened"))
        Assert.Equal("Quiz Question - Untitled1", RunFolder.Value(lstLines, "shown"))
        Assert.Equal("True", RunFolder.Value(lstLines, "recentCIM"))
        ' No message of any kind is shown on this path.
        Assert.DoesNotContain(lstLines, Function(l) l.Key = "message")
    End Sub
End Class
