' Builds the in-memory catalogue of packs, categories and interactivities from XML metadata files
' and publishes each result to a shared Common property. LoadMediaExplorerXML runs the main
' sequence: menu extensions, regular packs, select packs, My Favorites, then My Examples. Pack
' loading descends through FillPackDetails, FillCategoryDetails and FillInteractivityDetails, and
' theory loading uses FillTheoryInteractivities instead. These private fills do not pass the pack
' name, category name or mode to each other; they read instance fields that the caller sets before
' descending, so the order of calls decides which paths are built. Category files are run through
' FusionCryptography.DecryptCategories before being parsed, and most methods catch and log their
' own exceptions, returning partly filled or default objects.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports FusionExceptionHandler

''' <summary>
''' This class contains functions used to fill the data from associated XMLs.
''' </summary>
''' <remarks></remarks>
Public Class XmlDataObjectsFiller
    Const CLASSNAME As String = ".XmlDataObjectsFiller"
    ''' <summary>
    ''' Holds the method name that tags exceptions sent to Common.LogException. Each method
    ''' overwrites it on entry, so after a nested call returns it names the inner method, not the
    ''' current one.
    ''' </summary>
    Dim _proc As String = String.Empty
    Private _xmlDoc As XmlDocument
    ''' <summary>
    ''' Replaced with a new list by LoadAllPacks before FillDataForRegularPacks appends to it; it is
    ''' Nothing until then.
    ''' </summary>
    Private _allPacks As PackList
    ''' <summary>
    ''' Replaced with a new list by LoadAllSelectPacks before FillDataForSelectPacks appends to it.
    ''' </summary>
    Private _selectPacks As PackList
    Private _myFavorites As Category
    Private _myExamples As Category
    ''' <summary>
    ''' Set to True by FillDataForSelectPacks and not set back in this class, so on one instance
    ''' regular packs must be loaded before select packs. While True, FillPackDetails,
    ''' FillCategoryDetails and FillInteractivityDetails resolve files under the core folders.
    ''' </summary>
    Private _isSelectPack As Boolean
    ''' <summary>
    ''' Name of the pack currently being filled, read by the category and interactivity fills.
    ''' Callers set it, and FillInteractivityDetails also overwrites it whenever a node carries a
    ''' path attribute.
    ''' </summary>
    Private _packName As String
    ''' <summary>
    ''' Copied into each Interactivity's CategoryName; set just before a category's interactivity
    ''' nodes are filled.
    ''' </summary>
    Private _categoryName As String
    ''' <summary>
    ''' Set to False by FillDataForMyFavorites and to True by FillDataForMyExamples, and left that
    ''' way afterwards; while True, nodes with a path attribute resolve to the all-users My Examples
    ''' folders.
    ''' </summary>
    Private _isMyExamples As Boolean = False


#Region "Private Methods"

    ''' <summary>
    ''' Gets the value of the specified attribute.
    ''' </summary>
    ''' <param name="xNode"></param>
    ''' <param name="AttributeToFind"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetAttributeValue(ByVal xNode As XmlNode, ByVal AttributeToFind As String) As String

        ' The cast to XmlElement throws for a comment or text node, and a Nothing node fails on
        ' HasAttribute. Both cases are logged, and the caller gets an empty string, just as it
        ' does for a missing attribute.
        _proc = ".XmlDataObjectsFiller.GetAttributeValue"
        Dim attValue As String = String.Empty
        Try
            If CType(xNode, XmlElement).HasAttribute(AttributeToFind) Then
                attValue = xNode.Attributes(AttributeToFind).Value
            End If

        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return attValue

    End Function
    ''' <summary>
    ''' Gets the interger value of the string passed.
    ''' </summary>
    ''' <param name="strValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetIntegerValue(ByVal strValue As String) As Integer
        _proc = ".XmlDataObjectsFiller.GetAttributeValue"
        Dim result As Integer = 0
        Try
            ' TryParse leaves 0 when parsing fails: "640" gives 640, while "" or "640px" give 0.
            Int32.TryParse(strValue, result)
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Gets boolean value of the string passed.
    ''' </summary>
    ''' <param name="strValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetBooleanValue(ByVal strValue As String) As Boolean
        _proc = ".XmlDataObjectsFiller.GetAttributeValue"
        Dim blnResult As Boolean = False
        Try
            ' Boolean.TryParse accepts "true" or "False" in any case, with surrounding spaces; any
            ' other text, such as "1" or "yes", gives False.
            Boolean.TryParse(strValue, blnResult)
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return blnResult
    End Function
    ''' <summary>
    ''' Builds one Interactivity from a node, choosing its file locations from three things: whether
    ''' the node has a path attribute, _isSelectPack and _isMyExamples. Besides returning the
    ''' object, it can change _packName. Later interactivities in the same category, and the pack
    ''' name stored on them, follow that change.
    ''' </summary>
    Private Function FillInteractivityDetails(ByVal interactivityNode As XmlNode) As Interactivity
        _proc = ".XmlDataObjectsFiller.FillInteractivityDetails"
        Dim interactivity As Interactivity = New Interactivity()
        Dim keywords() As String
        Dim strPath As String = String.Empty
        Dim strKeyword As String
        Try

            interactivity.Keywords = GetAttributeValue(interactivityNode, "keywords")
            interactivity.Name = GetAttributeValue(interactivityNode, "name")
            interactivity.CategoryName = _categoryName

            If CType(interactivityNode, XmlElement).HasAttribute("path") Then
                strPath = GetAttributeValue(interactivityNode, "path")
                ' An empty path marks the core pack. For swf "a.swf", for example, Codebase
                ' becomes RaptivityCoreFlashPath\a.swf.
                If strPath.Trim().Equals(String.Empty) Then
                    ' This is to handle Standard Pack case
                    _packName = "IT Pack"
                    If _isMyExamples Then
                        'Fill the details for My Examples
                        interactivity.IDXFilePath = Path.Combine(Common.AllUsersIDXPath, GetAttributeValue(interactivityNode, "xmlFile"))
                        ' ChangeExtension forces the .swf extension: "quiz" and "quiz.xml" both
                        ' become "quiz.swf", placed in AllUsersIDXPath\MyExamples\<name>.
                        interactivity.Codebase = Path.Combine(Common.AllUsersIDXPath & "\MyExamples\" & interactivity.Name, Path.ChangeExtension(GetAttributeValue(interactivityNode, "swf"), ".swf"))
                    Else
                        interactivity.IDXFilePath = Path.Combine(Common.RaptivityCoreIDXPath, GetAttributeValue(interactivityNode, "xmlFile"))
                        interactivity.Codebase = Path.Combine(Common.RaptivityCoreFlashPath, GetAttributeValue(interactivityNode, "swf"))
                    End If
                    interactivity.SampleFilePath = Path.Combine(Common.RaptivityCoreSamplePath, GetAttributeValue(interactivityNode, "swf"))
                Else
                    'According to the v9.0 schema, path considered as Pack's name, otherwise pack is the regular Pack name.
                    If _isMyExamples Then
                        'Fill the details for My Examples
                        interactivity.IDXFilePath = Path.Combine(Common.AllUsersIDXPath, GetAttributeValue(interactivityNode, "xmlFile"))
                        _packName = GetAttributeValue(interactivityNode, "path")
                        ' Keeps the text after the last "/": "Packs/Games" gives "Games". With no
                        ' slash, LastIndexOf returns -1 and the whole string is kept.
                        _packName = _packName.Substring(_packName.LastIndexOf("/") + 1)
                        ' In this branch strPath feeds only the sample path at the end of the
                        ' block.
                        strPath = Common.IMPacksFolderPath & "/" & _packName
                        interactivity.Codebase = Path.Combine(Common.AllUsersIDXPath & "\MyExamples\" & interactivity.Name, Path.ChangeExtension(GetAttributeValue(interactivityNode, "swf"), ".swf"))
                    Else
                        ' Outside My Examples the pack name comes from the pack attribute, and the
                        ' path attribute only selects this branch.
                        _packName = GetAttributeValue(interactivityNode, "pack")
                        strPath = Common.IMPacksFolderPath & "/" & _packName
                        interactivity.IDXFilePath = Path.Combine(strPath & "/" & Common.GetString("IDXFolderName"), GetAttributeValue(interactivityNode, "xmlFile"))
                        interactivity.Codebase = Path.Combine(strPath & "/" & Common.GetString("FlashFolderName"), GetAttributeValue(interactivityNode, "swf"))
                    End If
                    interactivity.SampleFilePath = Path.Combine(strPath & "/" & Common.SamplesRelativePath, GetAttributeValue(interactivityNode, "swf"))

                    'Fall back to the core pack paths when the pack's IDX file is missing.
                    If Not File.Exists(interactivity.IDXFilePath) Then
                        ' This check also runs for My Examples entries. A missing example IDX
                        ' therefore swaps the MyExamples Codebase for the core one, while
                        ' _packName keeps the pack name found above.
                        interactivity.Codebase = Path.Combine(Common.RaptivityCoreFlashPath, GetAttributeValue(interactivityNode, "swf"))
                        interactivity.IDXFilePath = Path.Combine(Common.RaptivityCoreIDXPath, GetAttributeValue(interactivityNode, "xmlFile"))
                        interactivity.SampleFilePath = Path.Combine(Common.RaptivityCoreSamplePath, GetAttributeValue(interactivityNode, "swf"))
                    End If
                End If
            ElseIf _isSelectPack Then
                ' A select pack node without a path attribute resolves all three files under the
                ' core folders.
                interactivity.Codebase = Path.Combine(Common.RaptivityCoreFlashPath, GetAttributeValue(interactivityNode, "swf"))
                interactivity.IDXFilePath = Path.Combine(Common.RaptivityCoreIDXPath, GetAttributeValue(interactivityNode, "xmlFile"))
                interactivity.SampleFilePath = Path.Combine(Common.RaptivityCoreSamplePath, GetAttributeValue(interactivityNode, "swf"))

            Else
                ' A regular pack resolves files under IMPacksFolderPath\<_packName>, and this is
                ' the only branch that feeds keywords into the shared search cache.
                interactivity.Codebase = Path.Combine(Common.IMPacksFolderPath & "/" & _packName & "/" & Common.GetString("FlashFolderName"), GetAttributeValue(interactivityNode, "swf"))
                interactivity.IDXFilePath = Path.Combine(Common.IMPacksFolderPath & "/" & _packName & "/" & Common.GetString("IDXFolderName"), GetAttributeValue(interactivityNode, "xmlFile"))
                interactivity.SampleFilePath = Path.Combine(Common.IMPacksFolderPath & "/" & _packName & "/" & Common.SamplesRelativePath, GetAttributeValue(interactivityNode, "swf"))
                ' Split keeps spaces and empty entries: "quiz, game" adds "quiz" and " game". An
                ' empty keyword string adds one "" entry. Contains is an exact match, so each
                ' distinct string is added once.
                keywords = interactivity.Keywords.Split(","c)
                For Each keyword As String In keywords
                    If Not Common.ChachedSearchStrings.Contains(keyword) Then Common.ChachedSearchStrings.Add(keyword)
                Next
            End If

            interactivity.Description = GetAttributeValue(interactivityNode, "description")
            interactivity.IsFlexibilityEnabled = GetBooleanValue(GetAttributeValue(interactivityNode, "FlexiIM"))
            interactivity.FlexibilityInformation = GetAttributeValue(interactivityNode, "FlexibilityInformation")
            interactivity.Is508Compliant = GetBooleanValue(GetAttributeValue(interactivityNode, "Is508"))
            interactivity.Standard508Information = GetAttributeValue(interactivityNode, "Is508Information")
            interactivity.IsSoundEnabled = GetBooleanValue(GetAttributeValue(interactivityNode, "SoundEnabled"))
            interactivity.SoundInformation = GetAttributeValue(interactivityNode, "SoundInformation")
            interactivity.IsSnapEnabled = GetBooleanValue(GetAttributeValue(interactivityNode, "IsSnapEnabled"))
            interactivity.SnapInformation = GetAttributeValue(interactivityNode, "SnapInformation")
            interactivity.IsXMLImportExportEnabled = GetBooleanValue(GetAttributeValue(interactivityNode, "IsXMLImportExportEnabled"))
            interactivity.XMLImportExportInformation = GetAttributeValue(interactivityNode, "XMLImportExportInformation")
            ' An exception here is dropped without logging, and the fields already set stay
            ' filled.
            Try
                interactivity.IsHTML5Enabled = GetBooleanValue(GetAttributeValue(interactivityNode, "IsHTML5Enabled"))
                interactivity.HTML5Information = GetAttributeValue(interactivityNode, "HTML5Information")
            Catch ex As Exception

            End Try

            interactivity.Height = GetIntegerValue(GetAttributeValue(interactivityNode, "height"))
            interactivity.Width = GetIntegerValue(GetAttributeValue(interactivityNode, "width"))
            ' Help repeats the description attribute.
            interactivity.Help = GetAttributeValue(interactivityNode, "description")
            interactivity.PackName = _packName
            interactivity.Version = ""
            ' This is built from _packName even for core and My Examples entries; for the core
            ' pack it gives IMPacksFolderPath/IT Pack/<SampleImagePath resource>.
            interactivity.SampleImagePath = Common.IMPacksFolderPath & "/" & _packName & "/" & Common.GetString("SampleImagePath")
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        ' When an exception was logged, the partly filled object is still returned, and the
        ' callers add it to their lists.
        Return interactivity
    End Function
    ''' <summary>
    ''' Builds one category and fills its interactivities from every child node. Each child yields
    ''' one entry, even a child whose fill failed.
    ''' </summary>
    Private Function FillCategoryDetails(ByVal categoryNode As XmlNode) As Category
        _proc = ".XmlDataObjectsFiller.FillCategoryDetails"
        Dim category As Category = New Category
        Dim interactivities As InteractivityList = New InteractivityList
        Try
            If _isSelectPack Then
                category.Codebase = Path.Combine(Common.RaptivityCoreImagesPath, GetAttributeValue(categoryNode, "image"))
            Else
                ' Regular pack category images are looked up in the pack's own Images folder;
                ' select packs use the core images folder.
                category.Codebase = Path.Combine(Common.IMPacksFolderPath & "/" & _packName & "/" & "Images/", GetAttributeValue(categoryNode, "image"))

            End If
            category.Description = GetAttributeValue(categoryNode, "description")
            category.Name = GetAttributeValue(categoryNode, "name")
            category.Packname = _packName
            ' The explore-view icon always comes from the core images folder, whatever the pack.
            category.IconFilePathForExploreView = Path.Combine(Common.RaptivityCoreImagesPath, GetAttributeValue(categoryNode, "icon"))
            ' Must be set before the loop, because each FillInteractivityDetails call copies it
            ' into CategoryName.
            _categoryName = category.Name
            For Each interactivityNode As XmlNode In categoryNode.ChildNodes
                interactivities.Add(FillInteractivityDetails(interactivityNode))
            Next
            category.Interactivities = interactivities
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try

        Return category
    End Function
    ''' <summary>
    ''' Builds the core pack from AssemblyInfo.xml under the all-users data folder. It also sets
    ''' _packName to the core pack name. If the file is missing or malformed, Load throws. The
    ''' exception is logged, and the pack is returned with its default Name and Description and with
    ''' no Codebase or RootDirectory.
    ''' </summary>
    Private Function FillDataForCorePack() As Pack
        _proc = ".XmlDataObjectsFiller.FillDataForCorePack"
        Dim coreXmlDocument As XmlDocument = New XmlDocument()
        Dim corePack As Pack = New Pack
        Dim strCorePackExtractorXml As String = Common.AllUsersAppDataPath & "\Raptivity\AssemblyInfo.xml"
        Dim xmlNode As XmlNode
        Try
            coreXmlDocument.Load(strCorePackExtractorXml)
            _packName = "IT Pack"
            If Not coreXmlDocument Is Nothing Then
                xmlNode = coreXmlDocument.DocumentElement.SelectSingleNode("//AssemblyInfo")
                ' Name comes from the first child of the first AssemblyInfo element, and
                ' Description from the inner text of the document's first child.
                corePack.Name = GetAttributeValue(xmlNode.FirstChild, "name")
                corePack.Description = coreXmlDocument.FirstChild.InnerText
            Else
                corePack.Name = Common.GetString("RaptivityCorePackName")
                corePack.Description = Common.GetString("RaptivityCorePackDescription")
            End If
            corePack.Codebase = Common.RaptivityCoreImagesPath & "\Standard Pack.gif"
            corePack.RootDirectory = Common.RaptivityCoreInteractivitiesPath
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return corePack
    End Function
    ''' <summary>
    ''' Builds one Pack for each child of the Packs element in the pack metadata file and appends it
    ''' to _allPacks, which LoadAllPacks must create first. An exception part way through ends the
    ''' loop; the packs already added remain in the list.
    ''' </summary>
    Private Sub FillDataForRegularPacks()
        _proc = ".XmlDataObjectsFiller.FillDataForRegularPacks"
        Dim pack As Pack
        Dim allPacksXmlDocument As XmlDocument = New XmlDocument
        Dim packsNode As XmlNode
        Dim xmlNode As XmlNode
        Dim strPackCategoryDLLName As String

        Try
            allPacksXmlDocument.Load(Common.PackMetaDataFilePath)
            If Not allPacksXmlDocument Is Nothing Then
                packsNode = allPacksXmlDocument.SelectSingleNode("//Packs")
                For Each xmlNode In packsNode.ChildNodes
                    pack = New Pack()
                    pack.Name = GetAttributeValue(xmlNode, "Name")
                    pack.Codebase = Path.Combine(Common.IMPacksFolderPath & "/" & pack.Name & "/" & "Images/", GetAttributeValue(xmlNode, "Image"))
                    pack.Description = GetAttributeValue(xmlNode, "Description")
                    pack.RootDirectory = GetAttributeValue(xmlNode, "Path")
                    pack.IsSelectPack = False
                    ' Set before FillPackDetails, because the category and interactivity fills
                    ' build their paths from _packName.
                    _packName = pack.Name
                    ' Every regular pack uses the same category file name, taken from the
                    ' ActivitiesCategoriesDLLName resource.
                    strPackCategoryDLLName = Common.GetString("ActivitiesCategoriesDLLName")
                    FillPackDetails(pack, strPackCategoryDLLName)
                    _allPacks.Add(pack)
                Next
            End If
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' Builds select packs from the file named by the SelectPackDLLName resource in the core IDX
    ''' folder. Each pack names its own category file through PackModelFile.
    ''' </summary>
    Private Sub FillDataForSelectPacks()
        _proc = ".XmlDataObjectsFiller.FillDataForSelectPacks"
        Dim strPackCategoryDLLName As String
        Dim pack As Pack
        Dim XmlDocument As XmlDocument = New XmlDocument
        Dim xmlNode As XmlNode
        Dim selectPacksNode As XmlNode
        Dim strSelectXML As String
        Try
            ' Set before the existence check, so the flag is True even when the file is absent and
            ' nothing is loaded.
            _isSelectPack = True

            strSelectXML = Common.RaptivityCoreIDXPath & "/" & Common.GetString("SelectPackDLLName")
            ' A missing file leaves _selectPacks empty, and LoadAllSelectPacks still publishes it.
            If Not File.Exists(strSelectXML) Then Return
            XmlDocument.Load(strSelectXML)
            If Not XmlDocument Is Nothing Then
                selectPacksNode = XmlDocument.SelectSingleNode("//SelectPacks")
                For Each xmlNode In selectPacksNode.ChildNodes
                    pack = New Pack()
                    ' Unlike GetAttributeValue, direct attribute access throws when Name or Image
                    ' is missing. The exception ends the loop, and only the packs added so far are
                    ' kept.
                    pack.Name = xmlNode.Attributes("Name").Value
                    pack.Codebase = Path.Combine(Common.RaptivityCoreImagesPath, xmlNode.Attributes("Image").Value)
                    pack.Description = xmlNode.InnerText
                    pack.RootDirectory = Common.RaptivityCorePackPath
                    pack.IsSelectPack = True
                    _packName = pack.Name
                    strPackCategoryDLLName = GetAttributeValue(xmlNode, "PackModelFile")
                    FillPackDetails(pack, strPackCategoryDLLName)
                    _selectPacks.Add(pack)
                Next
            End If
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' Locates the pack's encrypted category file, decrypts it to XML text, and appends one
    ''' category for each child of the Catagories element. Select packs read categoryDLL from the
    ''' core IDX folder. Regular packs read
    ''' RootDirectory\&lt;name&gt;/&lt;IDXFolderName&gt;/&lt;categoryDLL&gt;; with RootDirectory
    ''' "C:\Packs" and name "Games", for example, the file is C:\Packs\Games/&lt;IDX
    ''' folder&gt;/&lt;categoryDLL&gt;.
    ''' </summary>
    Private Sub FillPackDetails(ByRef pack As Pack, ByVal categoryDLL As String)
        _proc = ".XmlDataObjectsFiller.FillPackDetails"
        Dim strCategoryXMLPath As String = String.Empty
        Dim xmlNodePack As XmlNode
        Dim xmlNode As XmlNode
        Dim strDecrypted As String = String.Empty
        Dim activitiesXmlDocument As New XmlDocument()
        Dim filecontents As String = String.Empty

        Try

            If _isSelectPack Then
                strCategoryXMLPath = Common.RaptivityCoreIDXPath & "/" & categoryDLL
            Else
                strCategoryXMLPath = Path.Combine(pack.RootDirectory, pack.Name & "/" & Common.GetString("IDXFolderName") & "/" & categoryDLL)
            End If
            Dim decrypt = New FusionCryptoLayer.FusionCryptography
            filecontents = decrypt.DecryptCategories(strCategoryXMLPath)
            decrypt = Nothing

            activitiesXmlDocument.LoadXml(filecontents)
            xmlNodePack = activitiesXmlDocument.SelectSingleNode("//Catagories")
            For Each xmlNode In xmlNodePack.ChildNodes
                ' Categories are appended to the pack's existing Categories collection; this
                ' method does not create it.
                pack.Categories.Add(FillCategoryDetails(xmlNode))
            Next

        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub
#End Region
#Region "Public Methods"
    ''' <summary>
    ''' Fills the details of My Favorites pack from MyFavorites.xml
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub FillDataForMyFavorites()
        ' Resets _packName and _isMyExamples so the favorites are resolved as regular, non-example
        ' entries. One InteractivityList is shared by all categories, so each category gets the
        ' same list holding every favorite. Common.MyFavorites receives the category built last,
        ' or Nothing when there are no categories or loading fails first.
        _proc = ".XmlDataObjectsFiller.FillDataForMyFavorites"
        Dim CategoriesNode As XmlNode = Nothing
        Dim category As Category = Nothing
        Dim currentInteractivities As InteractivityList
        Dim MyFavoritesDocument As XmlDocument = New XmlDocument
        currentInteractivities = New InteractivityList
        _packName = ""
        _isMyExamples = False

        Try
            ' No existence check is made here: a missing file makes Load throw, and the exception
            ' is logged.
            MyFavoritesDocument.Load(Common.AllUsersMyFavoritesXmlPath)
            If Not MyFavoritesDocument Is Nothing Then
                CategoriesNode = MyFavoritesDocument.SelectSingleNode("//Catagories")
                For Each xmlNode As XmlNode In CategoriesNode.ChildNodes
                    category = New Category
                    category.Codebase = Path.Combine(Common.RaptivityCoreImagesPath, "Myfavorites.png")
                    category.Name = GetAttributeValue(xmlNode, "name")
                    category.Description = GetAttributeValue(xmlNode, "description")
                    ' Every favorite gets the category name "My Favorites", whatever the node's
                    ' name attribute says.
                    _categoryName = "My Favorites"

                    For Each interactivityNode As XmlNode In xmlNode.ChildNodes
                        currentInteractivities.Add(FillInteractivityDetails(interactivityNode))
                    Next
                    category.Interactivities = currentInteractivities
                Next
            End If
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        ' This runs outside the Try, so Common.MyFavorites is assigned even after a logged
        ' failure.
        Common.MyFavorites = category
    End Sub

    ''' <summary>
    ''' Loads My Examples with _isMyExamples set to True, so nodes with a path attribute resolve to
    ''' the all-users MyExamples folder. The flag stays True after return, until
    ''' FillDataForMyFavorites resets it. As with favorites, one list is shared by all categories,
    ''' and Common.MyExamples gets the last category built, or Nothing when the file is missing.
    ''' </summary>
    Public Sub FillDataForMyExamples()

        _proc = ".XmlDataObjectsFiller .FillDataForMyExamples"
        Dim CategoriesNode As XmlNode = Nothing
        Dim category As Category = Nothing
        Dim currentInteractivities As InteractivityList
        Dim MyExamplesDocument As XmlDocument = New XmlDocument
        currentInteractivities = New InteractivityList
        _packName = ""
        _isMyExamples = True

        Try
            If File.Exists(Common.AllUsersMyExamplesXmlPath) Then
                MyExamplesDocument.Load(Common.AllUsersMyExamplesXmlPath)
                If Not MyExamplesDocument Is Nothing Then
                    CategoriesNode = MyExamplesDocument.SelectSingleNode("//Catagories")
                    For Each xmlNode As XmlNode In CategoriesNode.ChildNodes
                        category = New Category
                        category.Codebase = Path.Combine(Common.RaptivityCoreImagesPath, "Myexample.png")
                        ' Every example category is named "My Examples"; only the description
                        ' comes from the node.
                        category.Name = "My Examples"
                        category.Description = GetAttributeValue(xmlNode, "description")
                        _categoryName = "My Examples"
                        For Each interactivityNode As XmlNode In xmlNode.ChildNodes

                            currentInteractivities.Add(FillInteractivityDetails(interactivityNode))
                        Next
                        category.Interactivities = currentInteractivities
                    Next
                End If
            End If


        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Common.MyExamples = category
    End Sub
    ''' <summary>
    ''' Counts one more insert of the interaction model whose swf is given in the latest-used file
    ''' (an Interactions element of Interaction entries: name, swf, PackName, noofinserts), adding
    ''' its entry on first use. The name and pack come from Common.AllPacks; a model not found there
    ''' is entered under its swf name. A missing file is created.
    ''' </summary>
    Public Sub AddToLatestUsedFile(ByVal strLatestUsedFilePath As String, ByVal strSwfName As String)
        _proc = ".XmlDataObjectsFiller.AddToLatestUsedFile"
        Dim latestUsedDocument As XmlDocument = New XmlDocument
        Dim interactionsNode As XmlNode
        Dim interactionNode As XmlElement = Nothing
        Try
            If File.Exists(strLatestUsedFilePath) Then
                latestUsedDocument.Load(strLatestUsedFilePath)
            Else
                ' A new document gets an empty Interactions root, so the lookup below finds a
                ' parent to append to.
                latestUsedDocument.LoadXml("<Interactions/>")
            End If
            interactionsNode = latestUsedDocument.SelectSingleNode("//Interactions")
            ' Only element children are compared, and the swf match ignores case; the first match
            ' wins.
            For Each xmlNode As XmlNode In interactionsNode.ChildNodes
                If TypeOf xmlNode Is XmlElement AndAlso CType(xmlNode, XmlElement).GetAttribute("swf").Equals(strSwfName, StringComparison.OrdinalIgnoreCase) Then
                    interactionNode = CType(xmlNode, XmlElement)
                    Exit For
                End If
            Next
            If interactionNode Is Nothing Then
                interactionNode = latestUsedDocument.CreateElement("Interaction")
                interactionNode.SetAttribute("name", Path.GetFileNameWithoutExtension(strSwfName))
                interactionNode.SetAttribute("swf", strSwfName)
                interactionNode.SetAttribute("PackName", "")
                ' A new entry starts at "0", so the increment below records it as "1".
                interactionNode.SetAttribute("noofinserts", "0")
                If Not Common.AllPacks Is Nothing Then
                    ' The lookup runs only for new entries and does not stop at the first hit, so
                    ' the last matching interactivity across all packs supplies the name, pack,
                    ' IDX file and category. An existing entry keeps the values it already has.
                    For Each pack As Pack In Common.AllPacks
                        For Each category As Category In pack.Categories
                            For Each interactivity As Interactivity In category.Interactivities
                                If Path.GetFileName(interactivity.Codebase).Equals(strSwfName, StringComparison.OrdinalIgnoreCase) Then
                                    interactionNode.SetAttribute("name", interactivity.Name)
                                    interactionNode.SetAttribute("PackName", interactivity.PackName)
                                    ' CreateInteractivity (004) reads these two back to open the model again.
                                    interactionNode.SetAttribute("xmlFile", Path.GetFileName(interactivity.IDXFilePath))
                                    interactionNode.SetAttribute("CategoryName", interactivity.CategoryName)
                                End If
                            Next
                        Next
                    Next
                End If
                interactionsNode.AppendChild(interactionNode)
            End If
            ' The stored count is parsed leniently: "4" becomes "5", and an unparseable value
            ' counts as 0 and becomes "1".
            interactionNode.SetAttribute("noofinserts", (GetIntegerValue(interactionNode.GetAttribute("noofinserts")) + 1).ToString())
            ' Creates a missing folder before Save; if the folder already exists, nothing changes.
            Directory.CreateDirectory(Path.GetDirectoryName(strLatestUsedFilePath))
            latestUsedDocument.Save(strLatestUsedFilePath)
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the thumbnail name of an interaction model in the given pack: the model's name when
    ''' the pack's thumbnail folder holds its picture (name.jpg), else an empty string.
    ''' </summary>
    Public Function ThumbnailImageName(ByVal strInteractionName As String, ByVal strPackName As String) As String
        _proc = ".XmlDataObjectsFiller.ThumbnailImageName"
        Try
            ' The ThumbnailImagePath resource is joined directly before the name, so a separator
            ' appears only if the resource ends with one. Any other failure is logged and gives an
            ' empty string.
            If File.Exists(Path.Combine(Common.IMPacksFolderPath, strPackName & "/" & Common.GetString("ThumbnailImagePath") & strInteractionName & ".jpg")) Then
                Return strInteractionName
            End If
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return String.Empty
    End Function
    ''' <summary>
    ''' Fill data for My Theories pack from XML.
    ''' </summary>
    Public Sub FillDataForMyTheories()
        ' Builds one theory pack for each child of the Theories element in the My Theories
        ' metadata file. If the file is missing, the method returns before assigning, so
        ' Common.MyLearningTheories keeps its previous value. The list is published only after
        ' every node is processed, and an exception in the loop leaves the shared value unchanged.
        _proc = ".XmlDataObjectsFiller.FillDataForMyTheories"
        Dim myTheoriesList As PackList
        Dim theoriesXML As String
        Dim theoriesNodes As XmlNode
        Dim theoriesXMLDocument As XmlDocument
        Dim theoryNode As XmlNode
        Try
            myTheoriesList = New PackList
            theoriesXMLDocument = New XmlDocument
            theoriesXML = Common.AllUsersIDXPath & "/My Theories/" & Common.GetString("TheoriesMetaDataFileName")
            If Not File.Exists(theoriesXML) Then Return
            theoriesXMLDocument.Load(theoriesXML)
            theoriesNodes = theoriesXMLDocument.SelectSingleNode("//Theories")
            For Each theoryNode In theoriesNodes.ChildNodes
                myTheoriesList.Add(FillDataForMyTheoryPack(theoryNode))
            Next
            Common.MyLearningTheories = myTheoriesList
        Catch ex As Exception
            Common.LogException(ex, _proc)

        End Try
    End Sub
    ''' <summary>
    ''' Fill data for My Theory Pack from XML.
    ''' </summary>
    ''' <param name="theoryNode"></param>
    ''' <returns></returns>
    Private Function FillDataForMyTheoryPack(ByVal theoryNode As XmlNode) As Pack
        ' Builds a theory pack whose category file is RootDirectory\<name>.dll, decrypted before
        ' parsing. Pack and category images are looked for first in the core images folder and
        ' otherwise in an Images folder beside the all-users IDX folder. With AllUsersIDXPath
        ' "C:\Data\IDX", for example, the fallback is C:\Data/Images/<image>.
        _proc = ".XmlDataObjectsFiller.FillDataForMyTheoryPack"
        Dim categoryXML As String
        Dim categoryNodes As XmlNode
        Dim CategoriesDocument As XmlDocument = New XmlDocument
        Dim categoryNode As XmlNode
        Dim myTheoryCategory As Category
        Dim myTheoryPack As Pack = New Pack
        Dim myTheoryCategoryList As CategoryList = New CategoryList
        Try
            myTheoryPack.Name = GetAttributeValue(theoryNode, "name")
            myTheoryPack.RootDirectory = GetAttributeValue(theoryNode, "path")
            myTheoryPack.Description = GetAttributeValue(theoryNode, "description")

            Dim imageName As String = GetAttributeValue(theoryNode, "image")
            Dim imagePath As String = Common.RaptivityCoreImagesPath & "/" & imageName
            If File.Exists(imagePath) Then
                myTheoryPack.Codebase = imagePath
            Else
                myTheoryPack.Codebase = Path.GetDirectoryName(Common.AllUsersIDXPath) & "/Images/" & imageName
            End If

            categoryXML = Path.Combine(myTheoryPack.RootDirectory, myTheoryPack.Name & ".dll")
            Dim FusionCrypto = New FusionCryptoLayer.FusionCryptography
            Dim decryption As String = FusionCrypto.DecryptCategories(categoryXML)
            FusionCrypto = Nothing
            CategoriesDocument.LoadXml(decryption)
            categoryNodes = CategoriesDocument.SelectSingleNode("//Catagories")
            ' Without a Catagories element, the pack gets an empty category list instead of
            ' failing.
            If Not categoryNodes Is Nothing Then
                For Each categoryNode In categoryNodes.ChildNodes
                    myTheoryCategory = New Category
                    myTheoryCategory.Name = GetAttributeValue(categoryNode, "name")
                    _categoryName = myTheoryCategory.Name
                    myTheoryCategory.Description = GetAttributeValue(categoryNode, "description")
                    imageName = GetAttributeValue(categoryNode, "image")
                    imagePath = Common.RaptivityCoreImagesPath & "/" & imageName
                    If File.Exists(imagePath) Then
                        myTheoryCategory.Codebase = imagePath
                    Else
                        myTheoryCategory.Codebase = Path.GetDirectoryName(Common.AllUsersIDXPath) & "/Images/" & imageName
                    End If

                    myTheoryCategory.Interactivities = FillTheoryInteractivities(categoryNode)
                    myTheoryCategoryList.Add(myTheoryCategory)
                Next
            End If
            ' If an exception was logged earlier, this line is skipped and the pack keeps its
            ' default Categories.
            myTheoryPack.Categories = myTheoryCategoryList
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return myTheoryPack
    End Function
    ''' <summary>
    ''' Fills the interactivities for the interactivity node.
    ''' </summary>
    ''' <param name="categoryNode"></param>
    ''' <returns></returns>
    Private Function FillTheoryInteractivities(ByVal categoryNode As XmlNode) As InteractivityList

        ' Builds the theory interactivities of one category. An interactivity whose files are
        ' missing is still listed, with IsPreviewOnly set to True.
        _proc = ".XmlDataObjectsFiller.FillTheoryInteractivities"
        Dim swfName As String
        Dim xmlName As String
        Dim swfPath As String
        Dim idxPath As String
        Dim theoryInteractivities As InteractivityList = New InteractivityList
        Dim interactivity As Interactivity
        Dim IsStandardPackTheory As Boolean
        Try
            For Each interactivityNode As XmlNode In categoryNode.ChildNodes
                interactivity = New Interactivity
                interactivity.Name = GetAttributeValue(interactivityNode, "name")
                interactivity.PackName = GetAttributeValue(interactivityNode, "pack")
                ' Any pack whose name contains "it pack" in any case counts as the core pack, "IT
                ' Pack" for example.
                IsStandardPackTheory = interactivity.PackName.ToLower.Contains("it pack")
                swfName = GetAttributeValue(interactivityNode, "swf")
                xmlName = GetAttributeValue(interactivityNode, "xmlFile")

                'Check if the current theory node pack and the Standard Pack actions available
                If IsStandardPackTheory Then
                    interactivity.Codebase = Path.Combine(Common.RaptivityCoreFlashPath, swfName)
                    interactivity.SampleFilePath = Path.Combine(Common.RaptivityCoreSamplePath, swfName)
                    interactivity.IDXFilePath = Path.Combine(Common.RaptivityCoreIDXPath, xmlName)
                    ' A core-pack entry is fully usable only when its flash, IDX and sample files
                    ' all exist.
                    If File.Exists(interactivity.Codebase) AndAlso File.Exists(interactivity.IDXFilePath) AndAlso File.Exists(interactivity.SampleFilePath) Then
                        interactivity.IsPreviewOnly = False
                    Else
                        interactivity.IsPreviewOnly = True
                    End If
                Else
                    swfPath = Path.Combine(Common.IMPacksFolderPath & "/" & interactivity.PackName & "/Flash", swfName)
                    idxPath = Path.Combine(Common.IMPacksFolderPath & "/" & interactivity.PackName & "/IDX", xmlName)
                    ' The existence check uses the literal Flash and IDX folders, while
                    ' IDXFilePath below uses the IDXFolderName resource. A match in either folder
                    ' is enough.
                    If File.Exists(swfPath) OrElse File.Exists(idxPath) Then
                        interactivity.Codebase = swfPath
                        interactivity.SampleFilePath = Path.Combine(Common.IMPacksFolderPath & "/" & interactivity.PackName & "/" & Common.SamplesRelativePath, swfName)
                        interactivity.IDXFilePath = Path.Combine(Common.IMPacksFolderPath & "/" & interactivity.PackName & "/" & Common.GetString("IDXFolderName"), xmlName)
                    Else
                        ' When neither file exists, Codebase and IDXFilePath stay unset. The
                        ' sample falls back to the pack's Samples\Content\Video folder, or else to
                        ' the bare swf name.
                        If File.Exists(Common.IMPacksFolderPath & "\" & interactivity.PackName & "\Samples\Content\Video\" & swfName) Then
                            interactivity.SampleFilePath = Common.IMPacksFolderPath & "\" & interactivity.PackName & "\Samples\Content\Video\" & swfName
                        Else
                            interactivity.SampleFilePath = swfName
                        End If
                    End If
                    ' This needs Common.AllPacks, so LoadAllPacks must run first; otherwise the
                    ' loop ends with a logged exception, and only the entries added so far are
                    ' returned.
                    interactivity.IsPreviewOnly = Not Common.AllPacks.IsPackPresent(interactivity.PackName)
                End If
                interactivity.Description = GetAttributeValue(interactivityNode, "description")
                interactivity.IsFlexibilityEnabled = GetBooleanValue(GetAttributeValue(interactivityNode, "FlexiIM"))
                interactivity.FlexibilityInformation = GetAttributeValue(interactivityNode, "FlexibilityInformation")
                interactivity.Is508Compliant = GetBooleanValue(GetAttributeValue(interactivityNode, "Is508"))
                interactivity.Standard508Information = GetAttributeValue(interactivityNode, "Is508Information")
                interactivity.IsSoundEnabled = GetBooleanValue(GetAttributeValue(interactivityNode, "SoundEnabled"))
                interactivity.SoundInformation = GetAttributeValue(interactivityNode, "SoundInformation")
                interactivity.IsSnapEnabled = GetBooleanValue(GetAttributeValue(interactivityNode, "IsSnapEnabled"))
                interactivity.SnapInformation = GetAttributeValue(interactivityNode, "SnapInformation")
                interactivity.IsXMLImportExportEnabled = GetBooleanValue(GetAttributeValue(interactivityNode, "IsXMLImportExportEnabled"))
                interactivity.XMLImportExportInformation = GetAttributeValue(interactivityNode, "XMLImportExportInformation")
                Try
                    interactivity.IsHTML5Enabled = GetBooleanValue(GetAttributeValue(interactivityNode, "IsHTML5Enabled"))
                    interactivity.HTML5Information = GetAttributeValue(interactivityNode, "HTML5Information")
                Catch ex As Exception

                End Try
                interactivity.Height = GetIntegerValue(GetAttributeValue(interactivityNode, "height"))
                interactivity.Width = GetIntegerValue(GetAttributeValue(interactivityNode, "width"))
                ' Unlike FillInteractivityDetails, theory entries get an empty Help, and their
                ' keywords are not added to the search cache.
                interactivity.Help = ""
                interactivity.Version = ""
                interactivity.Keywords = GetAttributeValue(interactivityNode, "keywords")
                theoryInteractivities.Add(interactivity)
                interactivity.SampleImagePath = Common.IMPacksFolderPath & "/" & interactivity.PackName & "/" & Common.GetString("SampleImagePath")
            Next
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return theoryInteractivities

    End Function
    ''' <summary>
    ''' Load the Media Explorer XML files.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadMediaExplorerXML()
        ' Runs the loads in a fixed order. Regular packs come before select packs because the
        ' select-pack flag is not reset afterwards. The inner Try keeps a select-pack failure from
        ' skipping favorites and examples. An exception raised outside FillMenuExtensions' own Try
        ' is logged here, and every later step is skipped.
        Try
            FillMenuExtensions()
            LoadAllPacks()
            Try
                LoadAllSelectPacks()
            Catch exception As Exception

            End Try
            FillDataForMyFavorites()
            FillDataForMyExamples()
        Catch ex As Exception
            Common.LogException(ex, ".XmlDataObjectsFiller.LoadMediaExplorerXML")
        End Try
    End Sub
    ''' <summary>
    ''' Fills all the packs from PackMeta Dat
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadAllPacks()
        ' Each call starts a new list, so a reload replaces the packs instead of appending. The
        ' list is published even when FillDataForRegularPacks logged a failure part way through.
        _proc = ".XmlDataObjectsFiller.LoadAllPacks"
        Try
            _allPacks = New PackList()
            FillDataForRegularPacks()
            Common.AllPacks = _allPacks
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' Fills all the packs from SelectPacks.xml
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadAllSelectPacks()
        ' Each call starts a new list, and the list is published even when the select-pack file
        ' was missing or failed part way through.
        _proc = ".XmlDataObjectsFiller.LoadAllSelectPacks"
        Try
            _selectPacks = New PackList()
            FillDataForSelectPacks()
            Common.SelectPacks = _selectPacks
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' Fills menu extensions from the data in Maqnifest.xml
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub FillMenuExtensions()
        ' Reads Manifest.xml from the MenuExtensions folder beside the application install path.
        ' Each child of MenuExtensions becomes one extension, and each of its children becomes a
        ' menu item. When the manifest is absent, Common.MenuExtensions is set to Nothing.
        _proc = ".XmlDataObjectsFillerFillMenuExtensions"
        Dim menuExtensionManifest As String

        Dim menuExtensionRoot As String
        Dim menuItem As MenuItem
        Dim menuExtension As MenuExtension
        Dim menuExtensionList As MenuExtensionList = Nothing
        Dim menuItemList As MenuItemList
        Dim manifestXmlDocument As XmlDocument
        Dim menuExtensionNode As XmlNode
        Dim strManifestFilePath As String
        Dim assemblyNode As XmlNode
        Dim menuItemsNode As XmlNode

        ' These steps run outside the Try, so an exception here goes back to the caller.
        ' GetDirectoryName returns Nothing for a root path, and the install path itself is then
        ' used.
        menuExtensionRoot = Path.GetDirectoryName(Common.LicObject.INIManager.ApplicationInstallPath)
        menuExtensionRoot = IIf(menuExtensionRoot Is Nothing, Common.LicObject.INIManager.ApplicationInstallPath, menuExtensionRoot)

        menuExtensionManifest = menuExtensionRoot & "/" & Common.GetString("MenuExtensionsDirectory") & "/Manifest.xml"

        manifestXmlDocument = New XmlDocument()
        Try
            strManifestFilePath = Path.GetFullPath(menuExtensionManifest)
            If File.Exists(menuExtensionManifest) Then
                manifestXmlDocument.Load(menuExtensionManifest)
                If Not manifestXmlDocument Is Nothing Then
                    menuExtensionNode = manifestXmlDocument.SelectSingleNode("//MenuExtensions")
                    menuExtensionList = New MenuExtensionList
                    menuExtensionList.AppName = GetAttributeValue(menuExtensionNode, "AppName")
                    For Each assemblyNode In menuExtensionNode.ChildNodes
                        menuExtension = New MenuExtension()
                        menuExtension.Name = GetAttributeValue(assemblyNode, "Name")
                        menuExtension.AssemblyPath = GetAttributeValue(assemblyNode, "AssemblyPath")
                        menuExtension.StrongName = GetAttributeValue(assemblyNode, "StrongName")
                        menuItemList = New MenuItemList
                        For Each menuItemsNode In assemblyNode.ChildNodes
                            menuItem = New MenuItem()
                            menuItem.Name = GetAttributeValue(menuItemsNode, "Name")
                            menuItem.Text = GetAttributeValue(menuItemsNode, "Text")
                            ' CBool throws on a non-boolean value, unlike GetBooleanValue. A menu
                            ' item without IsSeparatorNeed gets False. Any other non-boolean value
                            ' ends the whole manifest load in the Catch, and Common.MenuExtensions
                            ' is not assigned.
                            menuItem.IsSeparatorNeeded = GetAttributeValue(menuItemsNode, "IsSeparatorNeed") <> "" AndAlso CBool(GetAttributeValue(menuItemsNode, "IsSeparatorNeed"))
                            menuItem.Path = GetAttributeValue(menuItemsNode, "Path")
                            menuItem.Space = GetIntegerValue(GetAttributeValue(menuItemsNode, "Space"))
                            If GetBooleanValue(GetAttributeValue(menuItemsNode, "IsDefault")) Then
                                ' Each item flagged IsDefault overwrites Common.DefaultMenu, so
                                ' the last one read wins.
                                Common.DefaultMenu = menuItem
                            End If
                            menuItemList.Add(menuItem)
                        Next
                        menuExtension.MenuItems = menuItemList
                        menuExtensionList.Add(menuExtension)
                    Next
                End If
            End If
            Common.MenuExtensions = menuExtensionList
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the theory data.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub FillDataForTheory(ByVal menu As MenuItem)
        ' Builds a theory pack named after the menu item and adds it to Common.Theories under the
        ' menu's Name. If the menu has no path or its file is missing, the pack is still added
        ' with only its Name set. An exception before the Add skips it.
        _proc = ".XmlDataObjectsFillerFillDataForTheory"
        Dim theoryPack As Pack = New Pack
        Dim theoryCategory As Category
        Dim categoryList As CategoryList = New CategoryList
        Dim theoryInteractivities As InteractivityList = New InteractivityList
        Dim categoryXMLPath As String = String.Empty
        Dim categoryDocument As XmlDocument = New XmlDocument
        Dim categoryNode As XmlNode
        Dim categoryNodes As XmlNode
        Dim categoryName As String
        Dim filecontents As String
        Dim FusionCrypto As FusionCryptoLayer.FusionCryptography
        Try
            theoryPack.Name = menu.Text
            If Not menu.Path = "" Then
                ' Path.Combine makes an absolute menu.Path replace the install path.
                categoryXMLPath = Path.Combine(Common.INIObject.ApplicationInstallPath, menu.Path)
                If File.Exists(categoryXMLPath) Then
                    FusionCrypto = New FusionCryptoLayer.FusionCryptography
                    filecontents = FusionCrypto.DecryptCategories(categoryXMLPath)
                    categoryDocument.LoadXml(filecontents)
                    FusionCrypto = Nothing
                    If Not categoryDocument Is Nothing Then
                        categoryNodes = categoryDocument.SelectSingleNode("//Catagories")
                        ' The pack description is read from the Catagories element itself, not
                        ' from its children.
                        theoryPack.Description = GetAttributeValue(categoryNodes, "description")
                        For Each categoryNode In categoryNodes.ChildNodes
                            theoryCategory = New Category
                            theoryCategory.Name = GetAttributeValue(categoryNode, "name")
                            categoryName = GetAttributeValue(categoryNode, "pack")
                            theoryCategory.Packname = categoryName
                            ' The image folder uses whatever _packName the previous fill on this
                            ' instance left, not the category's pack attribute.
                            theoryCategory.Codebase = Path.Combine(Common.RaptivityCoreImagesPath & "/" & _packName, GetAttributeValue(categoryNode, "image"))
                            theoryCategory.Description = GetAttributeValue(categoryNode, "description")
                            theoryCategory.Interactivities = FillTheoryInteractivities(categoryNode)
                            categoryList.Add(theoryCategory)
                        Next
                        theoryPack.Categories = categoryList
                    End If
                End If
            End If
            Common.Theories.Add(menu.Name, theoryPack)
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub
#End Region
End Class
