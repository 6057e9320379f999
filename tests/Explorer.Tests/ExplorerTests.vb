Imports System.IO
Imports System.Xml
Imports InteractivityExplorer
Imports RaptivityObjects
Imports RaptivityButton
Imports ThumbnailInterface
Imports Xunit

<Collection("Explorer")>
Public Class ExplorerTests
    ''' <summary>
    ''' ExplorerData.Start lays out the run folder only on its first call, so every test shares one
    ''' folder and one set of Common data. Show followed by DoEvents processes the pending window
    ''' messages before the caller inspects controls.
    ''' </summary>
    Private Function OpenExplorer() As MediaExplorer
        ExplorerData.Start()
        Dim objExplorer As New MediaExplorer()
        objExplorer.Show()
        Application.DoEvents()
        Return objExplorer
    End Function

    <Fact>
    Public Sub ManifestMenusBuildTheirItems()
        Using objExplorer As MediaExplorer = OpenExplorer()
            ' The search goes only two levels down, to the explorer's children and their children.
            ' It keeps FlowLayoutPanels whose first control is a RaptivityMenu and flattens their
            ' children's names.
            Dim strNames As String() = objExplorer.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control)) _
                .Where(Function(c) TypeOf c Is FlowLayoutPanel AndAlso c.Controls.Count > 0 AndAlso TypeOf c.Controls(0) Is BasicContorls.RaptivityMenu) _
                .SelectMany(Function(p) p.Controls.Cast(Of Control)).Select(Function(c) c.Name).ToArray()
            ' Assert.Equal compares the arrays element by element, so the ten menu names must
            ' appear in exactly this order across the panels found.
            Assert.Equal({"AllPacks", "AllCategories", "AllSelectPacks", "AllSelectCategories", "AllInteractionModels", "SearchedInteractivities",
                          "FirstPrinciplesofInstruction", "MyExamples", "MyFavorites", "MyLearningTheories"}, strNames)
        End Using
    End Sub

    <Fact>
    Public Sub BrowsingPackCategoryTileAndClickingTheTileInsertsIt()
        Dim objExplorer As MediaExplorer = OpenExplorer()
        ' The default menu (All Packs) shows the packs.
        Find(Of VistaButton)(objExplorer, "Essential Pack").PerformClick()
        ' Clicking the pack and then the category fills the tile area with that category's models.
        Find(Of VistaButton)(objExplorer, "Questions").PerformClick()
        Dim objTile As ThumbnailBase = Find(Of ThumbnailBase)(objExplorer)
        ' Each tile's Tag holds the Interactivity it shows, as AddTileNames also relies on.
        Assert.Equal("Quiz Question", CType(objTile.Tag, Interactivity).Name)
        Ui.Click(objTile)
        Assert.Equal("Quiz Question", Common.SelectedInteractivity.Name)
        ' Selecting a tile records the model in Common.SelectedInteractivity and hides the
        ' explorer. The window is disposed explicitly because this test does not use a Using
        ' block.
        Assert.False(objExplorer.Visible)
        Assert.Equal("QuizQuestion.xml", Common.GetThumbnailFromInteractivity(Common.SelectedInteractivity).XMLSource)
        objExplorer.Dispose()
    End Sub

    <Fact>
    Public Sub PreviewPaneAddsToAndRemovesFromMyFavorites()
        Using objExplorer As MediaExplorer = OpenExplorer()
            Dim objPane As RenreVan.PanMediaExplorerView = Find(Of RenreVan.PanMediaExplorerView)(objExplorer)
            Dim objButton As ToolStripButton = Find(Of ToolStrip)(objPane).Items.OfType(Of ToolStripButton).First()
            ' This is the first pack's first category's first model, Quiz Question in the sample
            ' data, which is not yet a favourite.
            Dim objShown As Object = Common.AllPacks(0).Categories(0).Interactivities(0)
            objPane.ShowView(objShown)
            ' The pane's first ToolStripButton is the favourites button. Its click runs inside
            ' Ui.Answering with "OK" here and with "Yes" for the removal below.
            Ui.Answering("OK", Sub() objButton.PerformClick())
            ' The favourites file holds Text Slide at the start, so the added model is appended
            ' after it.
            Assert.Equal({"Text Slide", "Quiz Question"}, FavoriteNames())

            ' Common.MyFavorites is reloaded from the file, which puts the new favourite at index
            ' 1. Showing that favourite turns the same button into the remove action.
            Call New XmlDataObjectsFiller().FillDataForMyFavorites()
            objShown = Common.MyFavorites.Interactivities(1)
            objPane.ShowView(objShown)
            Assert.Equal("Remove from My Favorites", objButton.Text)
            Ui.Answering("Yes", Sub() objButton.PerformClick())
            ' After the removal only Text Slide is left, so the file is back in its starting state
            ' for later tests in the collection.
            Assert.Equal({"Text Slide"}, FavoriteNames())
        End Using
    End Sub

    ''' <summary>A model previewed after a My Example is not handed the example's paths when its movie asks.</summary>
    <Fact>
    Public Sub PreviewAfterAnExampleGetsNoExamplePaths()
        Using objExplorer As MediaExplorer = OpenExplorer()
            Dim objPane As RenreVan.PanMediaExplorerView = Find(Of RenreVan.PanMediaExplorerView)(objExplorer)
            Dim strExamples As String = Common.AllUsersMyExamplesXmlPath
            Dim strOriginal As String = File.ReadAllText(strExamples)
            Try
                ' The self-closing examples category is rewritten to hold one My Quiz example. If
                ' the text lacked that exact substring, nothing would change and index 0 below
                ' would fail.
                File.WriteAllText(strExamples, strOriginal.Replace("examples."" />", "examples.""><Interaction name=""My Quiz"" swf=""QuizQuestion.swf"" xmlFile=""MyQuiz\MyQuiz.xml"" path="""" /></Catagory>"))
                Call New XmlDataObjectsFiller().FillDataForMyExamples()
                objPane.ShowView(CObj(Common.MyExamples.Interactivities(0)))
                ' The example is shown first, so the pack model is previewed while the pane's
                ' previous view was an example.
                objPane.ShowView(CObj(Common.AllPacks(0).Categories(0).Interactivities(0)))
                Dim objMovie As AxShockwaveFlashObjects.AxShockwaveFlash = Find(Of AxShockwaveFlashObjects.AxShockwaveFlash)(objPane)
                ' A "getvar" FSCommand simulates the movie asking for its variables. A pack model
                ' has no example paths, so xmlPath must stay unset.
                objPane.FSCommandHandler(objMovie, New AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent("getvar", ""))
                Assert.Null(objMovie.GetVariable("xmlPath"))
            Finally
                ' The original text is written back so that later tests and reloads read the
                ' unchanged examples file.
                File.WriteAllText(strExamples, strOriginal)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ShowingAllModelsOfATheoryShowsItsFirstModelInTheInfoPane()
        Using objExplorer As MediaExplorer = OpenExplorer()
            ' Controls.Find with True searches all descendants by control name and returns
            ' matches; the first match is clicked.
            CType(objExplorer.Controls.Find("FirstPrinciplesofInstruction", True)(0), BasicContorls.RaptivityMenu).PerformClick()
            ' Checking the box raises its change handler, and DoEvents lets the resulting updates
            ' reach the info pane.
            Find(Of CheckBox)(objExplorer).Checked = True
            Application.DoEvents()
            ' lblInfoName is a private field of MediaExplorer, so its label is read through
            ' reflection.
            Dim objInfo As Label = CType(GetType(MediaExplorer).GetField("lblInfoName", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(objExplorer), Label)
            Assert.Equal("Text Slide", objInfo.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Two select packs with a category of the same name: All Select Categories shows one category
    ''' of both packs' models, and each pack still shows only its own models.
    ''' </summary>
    <Fact>
    Public Sub AllSelectCategoriesLeavesEachSelectPacksOwnCategory()
        Using objExplorer As MediaExplorer = OpenExplorer()
            Dim strSelectPacks As String = Path.Combine(Common.RaptivityCoreIDXPath, "SelectPacks.dll")
            Dim strMoreChecks As String = Path.Combine(Common.RaptivityCoreIDXPath, "MoreChecks.dll")
            Dim strOriginal As String = File.ReadAllText(strSelectPacks)
            Try
                ' SelectPacks.dll is read and written as plain XML. The new pack's PackModelFile
                ' names the category file written on the next line.
                File.WriteAllText(strSelectPacks, strOriginal.Replace("</SelectPacks>",
                    "<SelectPack Name=""More Checks"" Image=""QuickChecks.png"" PackModelFile=""MoreChecks.dll"">More checks.</SelectPack></SelectPacks>"))
                ' The category file is stored encrypted, because the filler does not read
                ' plain-text category files. Its only category has the same name as one in Quick
                ' Checks, Knowledge Checks.
                Call New FusionCryptoLayer.FusionCryptography().EncryptCategories("<Catagories><Catagory name=""Knowledge Checks"" description="""" image=""Questions.png"" icon=""Questions.png"">" &
                    "<Interaction name=""Text Slide"" swf=""TextSlide.swf"" xmlFile=""TextSlide.xml"" keywords=""text"" description="""" width=""780"" height=""500"" />" &
                    "</Catagory></Catagories>", strMoreChecks)
                Call New XmlDataObjectsFiller().LoadAllSelectPacks()

                CType(objExplorer.Controls.Find("AllSelectCategories", True)(0), BasicContorls.RaptivityMenu).PerformClick()
                Find(Of VistaButton)(objExplorer, "Knowledge Checks").PerformClick()
                ' The merged category lists Quick Checks' Quiz Question before More Checks' Text
                ' Slide, and this order is asserted.
                Assert.Equal({"Quiz Question", "Text Slide"}, TileNames(objExplorer))

                CType(objExplorer.Controls.Find("AllSelectPacks", True)(0), BasicContorls.RaptivityMenu).PerformClick()
                Find(Of VistaButton)(objExplorer, "Quick Checks").PerformClick()
                Find(Of VistaButton)(objExplorer, "Knowledge Checks").PerformClick()
                ' Under the pack view, Quick Checks' own Knowledge Checks must not have gained the
                ' other pack's Text Slide from the merge.
                Assert.Equal({"Quiz Question"}, TileNames(objExplorer))
            Finally
                File.WriteAllText(strSelectPacks, strOriginal)
                File.Delete(strMoreChecks)
                ' Reloading after the restore removes More Checks from Common.SelectPacks for
                ' later tests.
                Call New XmlDataObjectsFiller().LoadAllSelectPacks()
            End Try
        End Using
    End Sub

    Private Function TileNames(ByVal pobjExplorer As MediaExplorer) As String()
        ' DoEvents first, so that the tiles from the last click are in place before they are read.
        Application.DoEvents()
        Dim lstNames As New List(Of String)
        AddTileNames(pobjExplorer, lstNames)
        Return lstNames.ToArray()
    End Function

    Private Sub AddTileNames(ByVal pobjRoot As Control, ByVal plstNames As List(Of String))
        For Each objChild As Control In pobjRoot.Controls
            ' The walk is depth-first in Controls order, which fixes the order of the names. A
            ' visible tile ends the descent; any other control, including a hidden tile, is
            ' searched into.
            If TypeOf objChild Is ThumbnailBase AndAlso objChild.Visible Then plstNames.Add(CType(objChild.Tag, Interactivity).Name) Else AddTileNames(objChild, plstNames)
        Next
    End Sub

    Private Function FavoriteNames() As String()
        Dim objDoc As New XmlDocument
        ' The file on disk is read rather than Common.MyFavorites, so the result shows what the
        ' button actually wrote.
        objDoc.Load(Common.AllUsersMyFavoritesXmlPath)
        Return objDoc.SelectNodes("//Catagory/Interaction").Cast(Of XmlElement).Select(Function(n) n.GetAttribute("name")).ToArray()
    End Function
End Class
