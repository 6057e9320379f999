Imports System.IO
Imports RaptivityObjects
Imports Xunit

''' <summary>
''' Sharing the "Explorer" collection makes xUnit run these tests one after another with the
''' explorer tests, since they all change the same run folder.
''' </summary>
<Collection("Explorer")>
Public Class FillerTests
    <Fact>
    Public Sub SampleDataFillsPacksCategoriesAndFlags()
        ExplorerData.Start()
        Dim objPack As Pack = Common.AllPacks.GetPack("Essential Pack")
        Assert.Equal(1, Common.AllPacks.Count)
        ' The category order follows the sample data file: Questions comes first and Presentation
        ' second.
        Assert.Equal({"Questions", "Presentation"}, objPack.Categories.Select(Function(c) c.Name).ToArray())
        Dim objQuiz As Interactivity = objPack.Categories(0).Interactivities(0)
        Assert.Equal("Quiz Question", objQuiz.Name)
        Assert.True(objQuiz.Is508Compliant AndAlso objQuiz.IsSoundEnabled AndAlso objQuiz.IsHTML5Enabled)
        Assert.False(objQuiz.IsFlexibilityEnabled)
        ' This passes if the path exists once backslashes become forward slashes, or if it at
        ' least ends with the model's XML file name.
        Assert.True(File.Exists(objQuiz.IDXFilePath.Replace("\", "/")) OrElse objQuiz.IDXFilePath.EndsWith("QuizQuestion.xml"))
        Assert.Equal("Questions", objQuiz.CategoryName)
        ' A loaded model's keywords are gathered into the cached search strings, so "quiz" from
        ' Quiz Question's data must be among them.
        Assert.Contains("quiz", Common.ChachedSearchStrings.Cast(Of String))
        Assert.Equal("Quick Checks", Common.SelectPacks(0).Name)
        Assert.Equal("Text Slide", Common.MyFavorites.Interactivities(0).Name)
        ' The Misc extension comes from MiscMenu.dll, which Start copies into
        ' Select/MenuExtensions.
        Assert.NotNull(Common.MenuExtensions.GetMenuExtension("Misc"))
    End Sub
End Class

''' <summary>
''' This is a separate class in the same collection, so its file changes never run at the same time
''' as the explorer tests.
''' </summary>
<Collection("Explorer")>
Public Class FillerFileTests
    ''' <summary>A missing favourites file leaves no My Favorites; an unreadable category file leaves its pack without categories.</summary>
    <Fact>
    Public Sub MissingOrMalformedFilesAreHandledAsTheCodeSays()
        ExplorerData.Start()
        Dim strFavorites As String = Common.AllUsersMyFavoritesXmlPath
        Dim strCategories As String = Path.Combine(Common.RaptivityCoreIDXPath, "ActivitiesCatagories.dll")
        Dim bytCategories As Byte() = File.ReadAllBytes(strCategories)
        Dim objFiller As New XmlDataObjectsFiller
        Try
            ' The file is moved rather than deleted so that the Finally block can move it back.
            File.Move(strFavorites, strFavorites & ".away")
            objFiller.FillDataForMyFavorites()
            ' A missing file leaves My Favorites as Nothing, not as an empty list.
            Assert.Null(Common.MyFavorites)
            ' Plain text where encrypted data is expected leaves the pack loaded with no
            ' categories instead of raising an error.
            File.WriteAllText(strCategories, "<Catagories>not encrypted</Catagories>")
            objFiller.LoadAllPacks()
            Assert.Equal("Essential Pack", Common.AllPacks(0).Name)
            Assert.Empty(Common.AllPacks(0).Categories)
        Finally
            File.Move(strFavorites & ".away", strFavorites)
            File.WriteAllBytes(strCategories, bytCategories)
            ' A full reload rebuilds Common from the restored files; the check after the block
            ' confirms the two categories are back.
            objFiller.LoadMediaExplorerXML()
        End Try
        Assert.Equal(2, Common.AllPacks(0).Categories.Count)
    End Sub

    <Fact>
    Public Sub TheoryMenuFillsItsStagesFromTheEncryptedFile()
        ExplorerData.Start()
        Dim objMenu As RaptivityObjects.MenuItem = Common.MenuExtensions.GetMenuExtension("Theories").MenuItems(0)
        ' Theories are cached by menu name and filled on demand. The fill runs only if an earlier
        ' test has not already loaded this theory.
        If Not Common.Theories.ContainsKey(objMenu.Name) Then Call New XmlDataObjectsFiller().FillDataForTheory(objMenu)
        Dim objTheory As Pack = Common.Theories(objMenu.Name)
        Assert.Equal({"Demonstration", "Application"}, objTheory.Categories.Select(Function(c) c.Name).ToArray())
        Dim objModel As Interactivity = objTheory.Categories(1).Interactivities(0)
        Assert.Equal("Quiz Question", objModel.Name)
        ' The model is expected to be a full model, not a preview-only one, with its Codebase
        ' ending in the swf file name.
        Assert.False(objModel.IsPreviewOnly)
        Assert.EndsWith("QuizQuestion.swf", objModel.Codebase)
    End Sub

    ''' <summary>Saving an interactivity counts its model in the latest-used file that the start page reads.</summary>
    <Fact>
    Public Sub LatestUsedFileCountsInserts()
        ExplorerData.Start()
        Dim strFile As String = Path.Combine(ExplorerData.AllUsersIDX, "LatestUsed.dll")
        Dim objFiller As New XmlDataObjectsFiller
        ' It is called twice on purpose: the count reaches "2" only if the second call increments
        ' the existing Interaction entry instead of adding a new one.
        objFiller.AddToLatestUsedFile(strFile, "QuizQuestion.swf")
        objFiller.AddToLatestUsedFile(strFile, "QuizQuestion.swf")
        Dim objDoc As New Xml.XmlDocument
        objDoc.Load(strFile)
        Dim objNode As Xml.XmlElement = CType(objDoc.SelectSingleNode("//Interactions/Interaction"), Xml.XmlElement)
        ' The name and pack name are resolved from the swf file name alone, against the loaded
        ' pack data.
        Assert.Equal("Quiz Question", objNode.GetAttribute("name"))
        Assert.Equal("Essential Pack", objNode.GetAttribute("PackName"))
        Assert.Equal("2", objNode.GetAttribute("noofinserts"))
    End Sub
End Class
