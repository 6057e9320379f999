Imports Xunit

''' <summary>The jobs that rest on what the install leaves, run as those of ProgramTests are.</summary>
Public Class InstallTests

    <Fact>
    Public Sub AddToMyFavoritesFromATilesMenuListsTheModelUnderMyFavorites()
        ' The menu's items come joined by "|", and there is one "favorite" line for each tile
        ' shown, in order.
        Dim lstLines = RunFolder.Run("FavoriteFromTile")
        Assert.Equal("Add to My Favorites|Insert|Preview|View Sample Online|Information and Checklist", RunFolder.Value(lstLines, "menu"))
        Assert.Equal("The interaction model has been added to My Favorites.", RunFolder.Value(lstLines, "message"))
        Assert.Equal({"Text Slide", "Quiz Question"}, lstLines.Where(Function(l) l.Key = "favorite").Select(Function(l) l.Value))
    End Sub

    <Fact>
    Public Sub SaveAsMyExampleListsTheInteractivityUnderMyExamples()
        Dim lstLines = RunFolder.Run("ExampleListed")
        ' Contains rather than Value, because both Dialogs sessions of ExampleListed report their
        ' message box texts under the same "message" key.
        Assert.Contains(lstLines, Function(l) l.Key = "message" AndAlso l.Value = "The template ""MyQuiz"" has been saved in My Examples.")
        ' There is one "example" line for each tile under My Examples, so the untitled one,
        ' answered No when asked to save, must not appear.
        Assert.Equal({"MyQuiz"}, lstLines.Where(Function(l) l.Key = "example").Select(Function(l) l.Value))
    End Sub
End Class
