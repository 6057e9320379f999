Imports System.IO
Imports LearningTheoryCreation
Imports RaptivityObjects
Imports Xunit

<Collection("Explorer")>
Public Class TheoryTests
    ''' <summary>A theory saved by the wizard is listed in My Learning Theories until MiscMenu deletes it.</summary>
    <Fact>
    Public Sub DeletingALearningTheoryRemovesItsEntryAndFile()
        ExplorerData.Start()
        Dim objStage As New Category With {.Name = "Practice", .Description = ""}
        objStage.Interactivities.Add(Common.AllPacks(0).Categories(1).Interactivities(0))
        Assert.True(LTWizardController.SaveTheory("Spaced Practice", "Practice over days.", New List(Of Category) From {objStage}, Nothing))
        Dim objFiller As New XmlDataObjectsFiller
        objFiller.FillDataForMyTheories()
        Dim objTheory As Pack = Common.MyLearningTheories.GetPack("Spaced Practice")
        Assert.Equal("Text Slide", objTheory.Categories(0).Interactivities(0).Name)

        Call New MiscMenu.MiscMenu().DeleteLearningtheory("Spaced Practice")
        objFiller.FillDataForMyTheories()
        Assert.False(Common.MyLearningTheories.IsPackPresent("Spaced Practice"))
        Assert.False(File.Exists(Path.Combine(ExplorerData.AllUsersIDX, "My Theories", "Spaced Practice.dll")))
    End Sub
End Class
