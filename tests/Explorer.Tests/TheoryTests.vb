Imports System.IO
Imports LearningTheoryCreation
Imports RaptivityObjects
Imports Xunit

''' <summary>
''' The test saves through LTWizardController, reads back through XmlDataObjectsFiller and deletes
''' through MiscMenu, so it covers the wizard, the loader and the menu together. The second case
''' puts an apostrophe in the name, which must survive the path and the delete.
''' </summary>
<Collection("Explorer")>
Public Class TheoryTests
    ''' <summary>A theory saved by the wizard, and saved again when modified, is listed once in My Learning Theories until MiscMenu deletes it.</summary>
    <Theory>
    <InlineData("Spaced Practice")>
    <InlineData("Mayer's Practice")>
    Public Sub DeletingALearningTheoryRemovesItsEntryAndFile(ByVal strName As String)
        ' Start is called before Common.AllPacks is read below. The stage takes pack 0, category
        ' 1, interactivity 0, so the loaded data must reach that far.
        ExplorerData.Start()
        Dim objStage As New Category With {.Name = "Practice", .Description = ""}
        objStage.Interactivities.Add(Common.AllPacks(0).Categories(1).Interactivities(0))
        ' The first save passes Nothing as its last argument. The second passes the same name
        ' there with a new description. After reloading, exactly one entry is expected, carrying
        ' the second description.
        Assert.True(LTWizardController.SaveTheory(strName, "Practice over days.", New List(Of Category) From {objStage}, Nothing))
        Assert.True(LTWizardController.SaveTheory(strName, "Practice over weeks.", New List(Of Category) From {objStage}, strName))
        Dim objFiller As New XmlDataObjectsFiller
        objFiller.FillDataForMyTheories()
        Assert.Equal({"Practice over weeks."}, Common.MyLearningTheories.Where(Function(p) p.Name = strName).Select(Function(p) p.Description).ToArray())
        Dim objTheory As Pack = Common.MyLearningTheories.GetPack(strName)
        Assert.Equal("Text Slide", objTheory.Categories(0).Interactivities(0).Name)

        Call New MiscMenu.MiscMenu().DeleteLearningtheory(strName)
        ' The list is filled again after the delete, so the check reads a list built after
        ' DeleteLearningtheory ran, not the earlier one that still holds the theory.
        objFiller.FillDataForMyTheories()
        Assert.False(Common.MyLearningTheories.IsPackPresent(strName))
        Assert.False(File.Exists(Path.Combine(ExplorerData.AllUsersIDX, "My Theories", strName & ".dll")))
    End Sub
End Class
