Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Xml
Imports System.Reflection
Imports System.IO
Imports LearningTheoryCreation
Imports REnginePathManager
Imports REnginePermitManager
Imports RaptivityObjects
Imports Pack = RaptivityObjects.Pack
Imports RaptivityButton
Imports BasicContorls
Imports ThumbnailInterface
Imports System.Resources

''' <summary>
''' This is Miscellaneous Menu Class
''' </summary>
''' <remarks></remarks>
Public Class MiscMenu
    Private Const CLASSNAME As String = "MiscMenu"
#Region "Variable Declaration"
    Private _proc As String = String.Empty
    Private _dataFiller As New XmlDataObjectsFiller
    ''' <summary>
    ''' Breadcrumb links; the first one always replays the top menu item.
    ''' </summary>
    Private _linkCollection As List(Of LinkLabel)
    Private _lnk As LinkLabel
    Private _xmlDoc As XmlDocument
    Private _menuControlList As ArrayList
    Private _root As Control
    ''' <summary>
    ''' menuControl_Click sets this to "My Examples", "My Favorites" or "Learning Theory".
    ''' </summary>
    Private _categoryName As String
    ''' <summary>
    ''' This is the last pack opened, which CheckBox_CheckedChanged rebuilds from.
    ''' </summary>
    Private globalPackItem As Pack
   
#End Region
#Region "Private methods"
    ''' <summary>
    ''' This property is used to hold the CategoryName 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CategoryName()
        Get
            Return _categoryName
        End Get
        Set(ByVal value)
            _categoryName = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' This method is used to create Menu Items 
    ''' </summary>
    ''' <param name="menuItems">This parameter is used to get menu items as little user control with a different look </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateMenuItems(ByVal menuItems As MenuItemList) As ArrayList
        _proc = CLASSNAME + ".CreateMenuItems"
        'create local list
        Dim listControls As New ArrayList
        'declare control
        Dim menuControl As RaptivityMenu
        Try
            'loop thruogh each menu item
            For Each item As RaptivityObjects.MenuItem In menuItems
                'create new instance
                menuControl = New RaptivityMenu
                ' Only spaces are removed, so "My Learning Theories" becomes "MyLearningTheories".
                ' The refresh loops in ShowTheoryWizard, ModifyTheory_Click and DeleteTheory_Click
                ' find the menu control by that name.
                menuControl.Name = item.Text.Replace(" ", "")
                menuControl.MenuDisplayText = item.Text
                menuControl.MenuBackColor = MENU_BACK_COLOR
                menuControl.MenuForeColor = MENU_FORE_COLOR
                menuControl.IsSeparatorNeeded = item.IsSeparatorNeeded
                menuControl.Tag = item
                'Give name & display text to control and add it to the list
                AddHandler menuControl.MenuClick, AddressOf menuControl_Click
                listControls.Add(menuControl)
            Next
            ' The field is assigned only after the whole loop. If an item throws, the partial list
            ' is returned but _menuControlList keeps its previous value.
            _menuControlList = listControls
        Catch ex As Exception
            'throw error if any exceptionn 
            LogException(ex, _proc)
        End Try
        'return arraylist
        Return listControls
    End Function
    ''' <summary>
    ''' This method is used to show categories 
    ''' </summary>
    ''' <param name="sender">categories </param>
    ''' <param name="e">This is eventargs  </param>
    ''' <remarks></remarks>
    Private Sub Link_Click(ByVal sender As Object,
                           ByVal e As EventArgs)
        Dim indexOfLink As Integer
        'show myinteractivites 
        If TypeOf (sender.Tag) Is VistaButton Then
            Dim currentPath As String = CurrentPage
            ' sender.Tag is the thumbnail button and its Tag is the Pack or Category. Comparing
            ' with CurrentPage skips reloading the page already shown.
            If (sender.Tag.Tag.Name <> CurrentPage) Then
                If (TypeOf sender.Tag.Tag Is Pack) Then
                    'Navigate to Belrivo Content LearningTheory
                    packThumbnail_Click(sender.Tag, Nothing)
                    ' Clicking a breadcrumb link drops every link after it. With links [Menu,
                    ' Pack, Category], clicking Pack (index 1) removes range (2, 3 - 2 = 1),
                    ' leaving [Menu, Pack]. packThumbnail_Click runs first and does not re-add
                    ' Pack, because a link with that text already exists.
                    indexOfLink = _linkCollection.IndexOf(CType(sender, LinkLabel))
                    _linkCollection.RemoveRange(indexOfLink + 1,
                                                _linkCollection.Count -
                                                    (indexOfLink + 1))
                    RaiseEvent UpdateNaviagation(Me, _linkCollection)
                Else
                    Dim categoryItem As Category = TryCast(sender.Tag.Tag, Category)
                End If
            End If
            'Else show thumbnails of menu item
        ElseIf TypeOf (sender.Tag) Is RaptivityMenu Then
            ' This must match exactly the text given to the link in menuControl_Click for My
            ' Learning Theories. That link's Tag is the menu control, which is why it arrives in
            ' this branch.
            If sender.Text = "New Learning Theory" Then
                ' The flag is cleared before adding a theory; ModifyTheory_Click sets it to True
                ' before modifying one.
                LearningTheoryCreation.Utils.mgblnIsTheoryModified = False

                ShowTheoryWizard(sender)
            Else

                ' sender.Tag is the RaptivityMenu and its Tag is the MenuItem. Its Name is what
                ' menuControl_Click stores in CurrentPage.
                If (sender.Tag.Tag.Name <> CurrentPage) Then
                    menuControl_Click(sender.Tag, Nothing)
                Else
                    'We are on the same page..do nothing.
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' This method is used to show Menu items
    ''' </summary>
    ''' <param name="sender">menucontrol</param>
    ''' <param name="e">This is eventargs </param>
    ''' <remarks></remarks>
    Private Sub menuControl_Click(ByVal sender As Object,
                                  ByVal e As EventArgs)

        _proc = CLASSNAME + ".menuControl_Click"
        'declare list of controls
        Dim listControls As ArrayList = Nothing
        Dim strInteractivityName As String = ""
        Dim strDescription As String = ""
        Try
            'Changes to show the beak image on selcted menu
            RaiseEvent Selected(Me, sender)
            'get collection of menu from its tag property
            Dim item As RaptivityObjects.MenuItem = DirectCast(sender.Tag, RaptivityObjects.MenuItem)
            ' ViewWebSiteSample_Click opens a sample only when CurrentParent is one of the three
            ' menu names handled below.
            CurrentParent = item.Name
            ' Every menu click starts a new breadcrumb whose first link replays this menu control.
            _linkCollection =
                New List(Of LinkLabel)
            _linkCollection.Add(CreateLink(item.Text, sender))

            'check whether user clicks My Examples menu
            Select Case item.Name.ToLower()
                Case "myexamples"
                    'get all interactivities and bind list
                    _dataFiller.FillDataForMyExamples()

                    _categoryName = "My Examples"

                    listControls = _
                        ShowInteractivities(MyExamples)

                    'display list of interaction in My Interactivities Panel
                    RaiseEvent Display(sender, listControls)

                    If MyExamples IsNot Nothing Then
                        RaiseEvent ShowMainDescription(Me, MyExamples.Description)
                        strDescription = MyExamples.Description
                        ' This resource name and the category description are shown when the
                        ' category is empty; the first interactivity replaces them when one
                        ' exists.
                        strInteractivityName = GetString("MyExamples")
                        If (MyExamples.Interactivities.Count > 0) Then
                            strInteractivityName = MyExamples.Interactivities(0).Name
                            strDescription = MyExamples.Interactivities(0).Description
                        End If
                    End If
                Case "myfavorites"

                    _categoryName = "My Favorites"
                    _dataFiller.FillDataForMyFavorites()
                    'now create thumbnails of interactions 
                    listControls = _
                        ShowInteractivities(MyFavorites)

                    'Display thumbnails on right hand side panel
                    RaiseEvent Display(sender, listControls)

                    If MyFavorites IsNot Nothing Then
                        RaiseEvent ShowMainDescription(Me, MyFavorites.Description)
                        strDescription = MyFavorites.Description
                        strInteractivityName = GetString("MyFavorites")

                        If (MyFavorites.Interactivities.Count > 0) Then
                            strInteractivityName = MyFavorites.Interactivities(0).Name
                            strDescription = MyFavorites.Interactivities(0).Description
                        End If
                    End If

                Case "mylearningtheories"
                    _categoryName = "Learning Theory"
                    _dataFiller.FillDataForMyTheories()
                    listControls = _
                        ShowPacks(MyLearningTheories)
                    'Display Shapes on right hand side panel
                    RaiseEvent Display(sender, listControls)

                    RaiseEvent ShowMainDescription(Me, GetString("MyLearningTheoriesDescription"))

                    strDescription = GetString("MyLearningTheoriesItemDescription")
                    strInteractivityName = GetString("MyLearningTheory")
                    ' MyLearningTheories may be Nothing. ShowPacks then returns an empty list and
                    ' the default name and description stay.
                    If (Not MyLearningTheories Is Nothing AndAlso MyLearningTheories.Count > 0) Then
                        strInteractivityName = MyLearningTheories.Item(0).Name
                        strDescription = MyLearningTheories.Item(0).Description
                    End If


                    _linkCollection.Add(CreateLink("New Learning Theory", sender))
            End Select
            ' CurrentPage is set after the Select, so it changes even when a case threw nothing
            ' but added no thumbnails. Link_Click compares against it.
            CurrentPage = item.Name
            RaiseEvent UpdateNaviagation(Me, _linkCollection)
            ' New String(1) has upper bound 1, so this array holds two elements: the name and the
            ' description.
            RaiseEvent ShowInfo(Me, New String(1) {strInteractivityName, strDescription})
            blnSearchedInteractivities = False
        Catch ex As Exception
            'throw error whoch occurred in the menu 
            LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' This method is used to create checkboxes
    ''' </summary>
    ''' <param name="controlTag">checkboxes</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateCheckbox(ByVal controlTag As Control) As CheckBox

        _proc = CLASSNAME + ".CreateCheckbox"
        Dim chkBox As New CheckBox
        Try
            chkBox = New CheckBox
            chkBox.AutoSize = False
            chkBox.Size = New Size(154, 18)
            ' The size and location are fixed pixel values inside the panel that receives
            ' DisplayChkbox.
            chkBox.Location = New Point(470, 3)
            ' Checked is set before the handler is attached at the end, so creating the box raises
            ' no CheckedChanged.
            chkBox.Checked = False
            chkBox.BackColor = Color.Transparent
            chkBox.ForeColor = Color.White
            chkBox.Font = New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)
            chkBox.Text = GetString("CheckboxName")
            chkBox.Tag = controlTag
            AddHandler chkBox.CheckedChanged, AddressOf CheckBox_CheckedChanged

        Catch ex As Exception
            LogException(ex, _proc)
        End Try
        Return chkBox
    End Function

    ''' <summary>
    ''' This method is used to update the new learning theory
    ''' </summary>
    ''' <param name="sender">New Learning Theory</param>
    ''' <remarks></remarks>
    Private Sub ShowTheoryWizard(ByVal sender As Object)

        Dim Frm As Object
        ' The call is late-bound. The form holding the clicked link must expose trvExplorerView,
        ' or a MissingMemberException is thrown. This method has no handler of its own.
        Frm = sender.Parent.FindForm()

        LearningTheoryCreation.Utils.mgTvExplorer = Frm.trvExplorerView
        Dim objWizard As New LTWizardController()
       
        objWizard.AddNewTheory()

        ' After the wizard returns, the My Learning Theories menu is clicked again so its
        ' thumbnails are rebuilt. This needs CreateMenuItems to have run first.
        For Each ctr As Control In _menuControlList
            If ctr.Name = "MyLearningTheories" Then
                menuControl_Click(ctr, Nothing)
                Exit For
            End If
        Next

    End Sub
    ''' <summary>
    ''' This method is used to create links
    ''' </summary>
    ''' <param name="controlText">link lable</param>
    ''' <param name="controlTag">link</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateLink(ByVal controlText As String,
                                ByVal controlTag As Control) As LinkLabel
        _proc = CLASSNAME + ".CreateLink"
        Dim _nextLinkControl As New LinkLabel
        Try
            'create new instance
            _nextLinkControl = New LinkLabel
            _nextLinkControl.AutoSize = False
            ' At a fixed width of 140, AutoEllipsis cuts long names with "...".
            _nextLinkControl.Size = New Size(140, 18)
            _nextLinkControl.AutoEllipsis = True
            'give display name and attach a reference of menu item to it
            _nextLinkControl.Text = controlText
            ' Link_Click decides what to replay from the type of this Tag: VistaButton or
            ' RaptivityMenu.
            _nextLinkControl.Tag = controlTag
            _nextLinkControl.Font = _
                New Font("Arial",
                    9, FontStyle.Bold)
            _nextLinkControl.LinkColor = _
                Color.White
            _nextLinkControl.BackColor = _
                Color.Transparent
            AddHandler _nextLinkControl.Click, _
           AddressOf Link_Click
        Catch ex As Exception
            LogException(ex, _proc)
        End Try
        Return _nextLinkControl
    End Function

    ''' <summary>
    ''' This method is used to create thumbnails for categories
    ''' </summary>
    ''' <param name="packItem">This contains pack infromation</param>
    ''' <returns></returns>
    '''<remarks></remarks>
    Private Function CreateThumbnailsForCategories(ByVal packItem As Pack) As ArrayList
        'create local list
        Dim listControls As New ArrayList
        _proc = CLASSNAME + ".CreateThumbnailsForCategories"

        Dim btnCategory As VistaButton
        Try
            For Each cat As Category In _
                packItem.Categories

                btnCategory = CreateButton()
                ' The inner Try means a missing or unreadable image costs only this button its
                ' picture, and the remaining buttons are still built. Image.FromFile keeps the
                ' file locked while the image is alive.
                Try
                    btnCategory.Image = _
                         System.Drawing.Image.FromFile(cat.Codebase)
                Catch ex As Exception
                    LogException(ex, _proc)
                End Try
                btnCategory.Text = cat.Name
                btnCategory.Tag = cat
                AddHandler btnCategory.Click, _
                   AddressOf categoryThumbnail_Click
                AddHandler btnCategory.MouseHover, AddressOf thumbnail_MouseHover

                listControls.Add(btnCategory)
            Next

        Catch ex As Exception
            LogException(ex, _proc)
        End Try
        Return listControls
    End Function
    ''' <summary>
    ''' This method is used to show packs 
    ''' </summary>
    ''' <param name="packs">Pack contain list of categories </param>
    '''  <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowPacks(ByVal packs As PackList) As ArrayList
        _proc = CLASSNAME + ".ShowPacks"
        Dim listControls As New ArrayList
        Dim btnCategory As VistaButton
        Try
            If Not packs Is Nothing Then
                For Each packEntry As Pack In packs
                    btnCategory = CreateButton()
                    Try
                        btnCategory.Image =
                            System.Drawing.Image.FromFile(packEntry.Codebase)
                    Catch ex As Exception
                        LogException(ex, _proc)
                    End Try
                    btnCategory.Text = packEntry.Name
                    btnCategory.Tag = packEntry
                    AddHandler btnCategory.Click, AddressOf packThumbnail_Click
                    ' MouseDown fires for every button; packThumbnail_RightClick acts only on the
                    ' right one.
                    AddHandler btnCategory.MouseDown, AddressOf packThumbnail_RightClick
                    AddHandler btnCategory.MouseHover, AddressOf thumbnail_MouseHover
                    listControls.Add(btnCategory)

                Next
            End If
        Catch ex As Exception
            LogException(ex, _proc)
        End Try
        Return listControls
    End Function

    ''' <summary>
    ''' This method is used to add favourites 
    ''' </summary>
    ''' <param name="interactivityItem"></param>
    ''' <remarks></remarks>
    Private Sub AddToMyFavorites(ByVal interactivityItem As Interactivity)
        _proc = CLASSNAME + ".AddToMyFavorites"
        Dim MyFavoritesNode As XmlNode = Nothing
        Dim newNode As XmlNode
        Dim strMsgBoxText As String = ""
        Dim added As Boolean = False

        Try
            ' Preview-only items cannot be favourited; the message names the pack they belong to.
            If (interactivityItem.IsPreviewOnly) Then
                Dim strId As String = "AvailabilityMessage"
                MessageBox.Show(GetString(strId) + " " + interactivityItem.PackName, GetAppName)
                Exit Sub
            End If

            ' A new document is loaded on every call and kept in the field, because AddAttribute
            ' creates its attributes from _xmlDoc; it must be assigned before any AddAttribute
            ' call.
            _xmlDoc = New XmlDocument
            _xmlDoc.Load(AllUsersMyFavoritesXmlPath)
            If (Not _xmlDoc Is Nothing) Then
                'MyFavoritesNode read from the xml file
                MyFavoritesNode = _xmlDoc.SelectSingleNode("//Catagories/Catagory")
                If (Not MyFavoritesNode Is Nothing) Then
                    'check whether the interactivity with the same name is already exists or not
                    newNode = _xmlDoc.SelectSingleNode("//Catagories//Catagory//Interaction[@swf='" + Path.GetFileName(interactivityItem.Codebase) + "']")
                    If (newNode Is Nothing) Then
                        newNode = _xmlDoc.CreateNode(XmlNodeType.Element, "Interaction", "")
                        AddAttribute(newNode, "name", interactivityItem.Name)
                        AddAttribute(newNode, "xmlFile", Path.GetFileName(interactivityItem.IDXFilePath))
                        AddAttribute(newNode, "swf", Path.GetFileName(interactivityItem.Codebase))
                        AddAttribute(newNode, "description", interactivityItem.Description)
                        ' IIf evaluates both branches, so GetDirectoryName runs even for "IT
                        ' Pack"; that pack stores an empty path. For the others, two
                        ' GetDirectoryName calls drop the file name and its folder, e.g.
                        ' "C:\Data\Pack1\Topic\file.swf" gives "C:\Data\Pack1".
                        Dim strPath As String = IIf(interactivityItem.PackName = "IT Pack", "", Path.GetDirectoryName(Path.GetDirectoryName(interactivityItem.Codebase)))

                        'the "path" attribute value represents the  directory path where the image and swf  files are stored;(E.g. If image file path is "D:\MyExamples\Pack1\Cause n Effect\image.jpg" then it reads "Pack1\Cause n Effect" excluding the MyExamples directory name and the filname)
                        AddAttribute(newNode, "path", strPath)
                        ' Values that are not strings are converted to text by VB's implicit
                        ' conversion for the String parameter.
                        AddAttribute(newNode, "width", interactivityItem.Width)
                        AddAttribute(newNode, "height", interactivityItem.Height)
                        AddAttribute(newNode, "pack", interactivityItem.PackName)
                        AddAttribute(newNode, "FlexiIM", interactivityItem.IsFlexibilityEnabled)
                        AddAttribute(newNode, "FlexibilityInformation", interactivityItem.FlexibilityInformation)
                        AddAttribute(newNode, "SoundEnabled", interactivityItem.IsSoundEnabled)
                        AddAttribute(newNode, "SoundInformation", interactivityItem.SoundInformation)
                        AddAttribute(newNode, "Is508", interactivityItem.Is508Compliant)
                        AddAttribute(newNode, "Is508Information", interactivityItem.Standard508Information)
                        AddAttribute(newNode, "IsSnapEnabled", interactivityItem.IsSnapEnabled)
                        AddAttribute(newNode, "SnapInformation", interactivityItem.SnapInformation)
                        AddAttribute(newNode, "IsXMLImportExportEnabled", interactivityItem.IsXMLImportExportEnabled)
                        AddAttribute(newNode, "XMLImportExportInformation", interactivityItem.XMLImportExportInformation)
                        'Attaching  new nodes
                        MyFavoritesNode.AppendChild(newNode)
                        ' The file is saved and Modified is raised only when a node was appended;
                        ' a duplicate shows a message instead.
                        _xmlDoc.Save(AllUsersMyFavoritesXmlPath)
                        RaiseEvent Modified(Me, "MyFavorites")
                    Else
                        'Interactivity with the same name is already exists
                        strMsgBoxText = "InteractionModelAlreadyPresentText"
                        MessageBox.Show(GetString(strMsgBoxText), GetAppName)
                    End If
                End If
            End If
        Catch ex As Exception
            'throw error while adding to favourites 
            LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' This method is used to adds attribute 
    ''' </summary>
    ''' <param name="xNode">XmlNode</param>
    ''' <param name="attributeName">attributename</param>
    ''' <param name="attributeValue">attributevalue</param>
    ''' <remarks></remarks>
    Private Sub AddAttribute(ByVal xNode As XmlNode, ByVal attributeName As String, ByVal attributeValue As String)
        _proc = CLASSNAME + ".AddAttribute"
        Try
            ' The attribute comes from _xmlDoc, so xNode must belong to that same document.
            ' SetNamedItem replaces any attribute of the same name. A failure is only logged, so
            ' the node can still be appended without this attribute.
            Dim newAttribute As XmlNode = _xmlDoc.CreateNode(XmlNodeType.Attribute, attributeName, "")
            newAttribute.Value = attributeValue
            xNode.Attributes.SetNamedItem(newAttribute)
        Catch ex As Exception
            'throw error in adding to favoriate
            LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' This method is used to remove the sections that are available in My Examples
    ''' </summary>
    ''' <param name="interactivityItem">InteractivityItem</param>
    ''' <remarks></remarks>
    Private Sub RemoveFromExamples(ByVal interactivityItem As Interactivity)
        _proc = CLASSNAME + ".RemoveFromExamples"
        Dim doc As New XmlDocument
        Dim removeNodePos As XmlNode
        Dim removed As Boolean = False
        Try
            doc.Load(AllUsersMyExamplesXmlPath)
            If (Not doc Is Nothing) Then
                removeNodePos = doc.SelectSingleNode("//Catagories/Catagory")
                If (Not removeNodePos Is Nothing) Then
                    For Each node As XmlNode In removeNodePos.ChildNodes()
                        ' My Examples entries are matched by name, not by swf. Every child of the
                        ' category must carry a "name" attribute, or the lookup throws and nothing
                        ' is saved.
                        If (node.Attributes.GetNamedItem("name").Value.Equals(interactivityItem.Name)) Then
                            removeNodePos.RemoveChild(node)
                            removed = True
                            ' This deletes the whole folder holding the IDX file, subfolders
                            ' included, and it happens before the XML is saved.
                            Directory.Delete(Path.GetDirectoryName(interactivityItem.IDXFilePath), True)
                        End If
                    Next
                End If
            End If

            ' Saving only on a match avoids rewriting the file and raising Modified when nothing
            ' changed.
            If removed Then
                doc.Save(AllUsersMyExamplesXmlPath)
                RaiseEvent Modified(Me, "MyExamples")
            End If
        Catch ex As Exception
            'throw error in remove and add to favourite 
            LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' This method is used to remove sections from favourites
    ''' </summary>
    ''' <param name="interactivityItem">This is Interactivity Item</param>
    ''' <remarks></remarks>
    Private Sub RemoveFromFavorites(ByVal interactivityItem As Interactivity)
        _proc = CLASSNAME + ".RemoveFromFavorites"
        Dim doc As New XmlDocument
        Dim removeNodePos As XmlNode
        Dim removed As Boolean = False
        Try
            doc.Load(AllUsersMyFavoritesXmlPath)
            If (Not doc Is Nothing) Then
                removeNodePos = doc.SelectSingleNode("//Catagories/Catagory")
                If (Not removeNodePos Is Nothing) Then
                    For Each node As XmlNode In removeNodePos.ChildNodes()
                        ' This uses the same swf file-name key as the duplicate check in
                        ' AddToMyFavorites, so every favourite sharing that file name is removed.
                        If (node.Attributes.GetNamedItem("swf").Value.Equals(Path.GetFileName(interactivityItem.Codebase))) Then
                            removeNodePos.RemoveChild(node)
                            removed = True
                        End If
                    Next
                End If
            End If

            If removed Then
                doc.Save(AllUsersMyFavoritesXmlPath)
                RaiseEvent Modified(Me, "MyFavorites")
            End If
        Catch ex As Exception
            'throw error in remove and add to favourite 
            LogException(ex, _proc)
        End Try
    End Sub

    Public Sub DeleteLearningtheory(ByVal theoryName As String)

        Try
            Dim strTheoryFile As String
            ' Despite its extension, the metadata file is loaded as XML. A theory's own file sits
            ' beside it, e.g. "Intro" maps to "...\My Theories\Intro.dll".
            Dim strTheoryMetaFile As String = AllUsersIDXPath & "\My Theories\TheoriesMetaData.dll"
            strTheoryFile = Path.GetDirectoryName(strTheoryMetaFile) + "\" & theoryName & ".dll"
            If File.Exists(strTheoryMetaFile) Then
                ' This local shadows the field, so the document used by AddAttribute is left
                ' untouched.
                Dim _xmlDoc As New XmlDocument
                _xmlDoc.Load(strTheoryMetaFile)
                Dim Node As XmlNode = _xmlDoc.SelectSingleNode("//Theories/Theory[@name=" & If(theoryName.Contains("'"), "concat('" & theoryName.Replace("'", "',""'"",'") & "')", "'" & theoryName & "'") & "]")
                If (Not IsNothing(Node)) Then
                    ' RemoveChild on DocumentElement requires Theories to be the root element,
                    ' since the node must be one of its direct children.
                    _xmlDoc.DocumentElement.RemoveChild(Node)
                    ' The theory file is deleted before the metadata is saved.
                    If (File.Exists(strTheoryFile)) Then File.Delete(strTheoryFile)
                    _xmlDoc.Save(strTheoryMetaFile)
                End If
            End If
        Catch ex As Exception
            LogException(ex, _proc)
        End Try

    End Sub
#Region "Event Handlers"
    ''' <summary>
    ''' This method is used to show interactivities
    ''' </summary>
    ''' <param name="categoryItem"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowInteractivities(ByVal categoryItem As Category) As ArrayList

        _proc = CLASSNAME + ".ShowInteractivities"
        'create local arraylist
        Dim listControls As New ArrayList

        Try
            ' GetDirectoryName returns Nothing for a root path, and then the full install path is
            ' used. "C:\App\App.exe" gives "C:\App".
            Dim installPath As String = IO.Path.GetDirectoryName(LicObject.INIManager.ApplicationInstallPath)
            'get thumbnails path
            installPath = IIf(installPath Is Nothing, LicObject.INIManager.ApplicationInstallPath, installPath)
            Dim ThumbPath As String = installPath & "/Select/Thumbnails/FenroRex.dll"

            Dim thumbAssembly As Reflection.Assembly = Reflection.Assembly.LoadFrom(ThumbPath)
            ' The class must be named IntThumbNail inside a namespace equal to the assembly's
            ' simple name.
            Dim thumbType As Type = thumbAssembly.GetType(thumbAssembly.GetName().Name + ".IntThumbNail")
            Dim types(0) As Type
            types(0) = GetType(Interactivity)
            ' The class needs a public constructor taking one Interactivity. Otherwise this
            ' returns Nothing, the first Invoke throws, and an empty list is returned.
            Dim constructor As ConstructorInfo = thumbType.GetConstructor(types)
            Dim parameters(0) As [Object]
            Dim Thumbnail As ThumbnailBase
            For Each intItem As Interactivity In categoryItem.Interactivities
                parameters(0) = intItem
                Thumbnail = DirectCast(constructor.Invoke(parameters), ThumbnailBase)
                Thumbnail.Tag = intItem

                AddHandler Thumbnail.InteractivityClicked, AddressOf interactivityThumbnail_Click
                AddHandler Thumbnail.IntercativityRightClicked, AddressOf interactivityThumbnail_RightClick
                AddHandler Thumbnail.MouseHover, AddressOf thumbnail_MouseHover
                listControls.Add(Thumbnail)
            Next
        Catch ex As Exception
            LogException(ex, _proc)
        End Try
        'return that list
        Return listControls
    End Function
    ''' <summary>
    ''' This method is used to display interactivity thumnails Clickd event 
    ''' </summary>
    ''' <param name="sender">interactivityThumbnail</param>
    ''' <param name="e">This is eventargs</param>
    ''' <remarks></remarks>
    Private Sub interactivityThumbnail_Click(ByVal sender As Object,
                                             ByVal e As EventArgs)

        _proc = CLASSNAME + ".interactivityThumbnail_Click"
        Dim packName As String
        Dim message As String

        Try
            ' The pack name may be a path, and only its last segment is kept: "Packs\Power"
            ' becomes "Power".
            packName = sender.tag.PackName
            If packName.Contains("\") Then
                packName = packName.Substring(packName.LastIndexOf("\") + 1)
            End If
            ' It is cleared first, so a preview-only or non-activated item leaves nothing selected
            ' when the form stays open.
            SelectedInteractivity = Nothing

            If sender.tag.IsPreviewOnly Then
                Dim strId As String = "AvailabilityMessage"
                MessageBox.Show(GetString(strId) + " " + sender.tag.PackName, GetAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                ' The resource value must be lower case, since only packName is lower-cased here.
                If packName.ToString.ToLower.Equals(GetString("powerpackname")) Then
                    ' Check whether the Power pack is activated or not.
                    If Not LicObject.NonActivatedPacks.Contains(packName) Then
                        ' The insert count is updated only when the application name equals this
                        ' literal.
                        If GetAppName().ToLower.Equals("belrivo") Then
                            LicObject.UpdateInteractivityInsertCount(packName)
                        End If
                        ' The selection is set before the form closes, so whoever reads
                        ' SelectedInteractivity after the close sees it.
                        SelectedInteractivity = sender.tag
                        sender.FindForm.Close()
                    Else
                        message = packName & " " & GetString("powerpackActivate") & packName & "."
                        MessageBox.Show(message, GetAppName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                Else
                    If GetAppName().ToLower.Equals("belrivo") Then
                        LicObject.UpdateInteractivityInsertCount(packName)
                    End If
                    SelectedInteractivity = sender.tag
                    sender.FindForm.Close()
                End If
            End If

        Catch ex As Exception
            'throw error if thumbnail clicked event is not raised
            LogException(ex, _proc)
        End Try

    End Sub
    ''' <summary>
    ''' This method is used to show casecontextmenu
    ''' </summary>
    ''' <param name="sender">interactivityThumbnail </param>
    ''' <param name="e">This is mouseeventargs</param>
    ''' <remarks></remarks>
    Private Sub interactivityThumbnail_RightClick(ByVal sender As Object,
                                                    ByVal e As MouseEventArgs)
        _proc = CLASSNAME + ".interactivityThumbnail_RightClick"
        Dim contextMenu As ContextMenuStrip
        Dim location As Point
        Dim interactivityItem As Interactivity
        Dim currentThumbnail As ThumbnailBase
        Try
            'get location for context menu 
            If TypeOf sender Is LinkLabel Then
                ' When the click comes from a label, its Tag is the thumbnail. Adding the label's
                ' Top gives a point relative to the thumbnail the menu is shown on.
                currentThumbnail = _
                    sender.Tag
                location = New Point(e.X,
                                    e.Y + sender.Top)
            Else
                currentThumbnail = _
                    DirectCast(sender, ThumbnailBase)
                location = e.Location
            End If

            'get the interactivity item
            interactivityItem =
                DirectCast(currentThumbnail.Tag, Interactivity)
            contextMenu = _
                New ContextMenuStrip
            ' The menu handlers read sender.Owner.Tag for the thumbnail and sender.Owner.Tag.Tag
            ' for the Interactivity.
            contextMenu.Tag = currentThumbnail

            'get the interaction item
            If interactivityItem.CategoryName IsNot Nothing Then
                If interactivityItem.CategoryName.Equals("My Examples") Then
                    'show remove from My Examples
                    contextMenu.Items.Add(GetString("RemovefromMyExamplesCtxText"),
                                    My.Resources.mnuAddToMyFavorites, AddressOf RemoveFromMyExamples_Click)
                Else
                    'show remove from My Favourites
                    contextMenu.Items.Add(GetString("RemovefromMyFavoritesCtxText"),
                                        My.Resources.mnuAddToMyFavorites, AddressOf RemoveFromMyFavorites_Click)
                End If
            Else
                'show Add to My Favourites
                contextMenu.Items.Add(GetString("AddToMyFavoritesCtxText"),
                    My.Resources.mnuAddToMyFavorites,
                    AddressOf AddToMyFavorites_Click)
            End If
            contextMenu.Items.Add(GetString("InsertText"),
                    My.Resources.mnuInsert,
                    AddressOf Insert_Click)
            contextMenu.Items.Add(GetString("PreviewText"),
                    My.Resources.mnuPreview,
                    AddressOf Preview_Click)
            ' My Examples items get no sample link.
            If interactivityItem.CategoryName IsNot Nothing Then
                If Not interactivityItem.CategoryName.Equals("My Examples") Then
                    'My Example itneractivities has no reference at Sample Website
                    contextMenu.Items.Add(GetString("InteractionSample"),
                   My.Resources.mnuInteractionSample, AddressOf ViewWebSiteSample_Click)
                End If
            Else
                contextMenu.Items.Add(GetString("InteractionSample"),
                    My.Resources.mnuInteractionSample, AddressOf ViewWebSiteSample_Click)
            End If
            contextMenu.Items.Add(GetString("InformationandChecklistText"),
                My.Resources.mnuAssetsInformation,
                AddressOf AssetInfo_Click)
            contextMenu.Show(
                    currentThumbnail,
                    location)
        Catch ex As Exception
            'throw error if right mouse click is not working properly 
            LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' This method is used to display category thumbnail clicked event 
    ''' </summary>
    ''' <param name="sender">category thumbnail</param>
    ''' <param name="e">This is eventargs</param>
    ''' <remarks></remarks>
    Private Sub categoryThumbnail_Click(ByVal sender As Object, _
                                         ByVal e As EventArgs)
        _proc = CLASSNAME + ".categoryThumbnail_Click"

        'Show categrory and its thumbnails

        'declare category item
        Dim categoryItem As Category
        Dim listControls As ArrayList
        Dim blnAvailable As Boolean = False
        Try
            'get collecton of category item from its tag property
            categoryItem = _
               DirectCast(DirectCast(sender, Control).Tag, Category)
            ' Links are matched by text, so a category sharing a pack's name gets no link of its
            ' own.
            For Each link As LinkLabel In _linkCollection
                If link.Text = categoryItem.Name Then
                    blnAvailable = True
                    Exit For
                End If
            Next

            If Not blnAvailable Then
                _linkCollection.Add(CreateLink(categoryItem.Name, sender))
            End If
            CurrentPage = categoryItem.Name
            'Display description on right hand side panel
            listControls = ShowInteractivities(categoryItem)
            RaiseEvent Display(sender, listControls)
            RaiseEvent ShowMainDescription(Me, categoryItem.Description)
            ' An empty or null category shows no item info.
            If categoryItem.Interactivities IsNot Nothing AndAlso categoryItem.Interactivities.Count > 0 Then
                RaiseEvent ShowInfo(Me, New String(1) {categoryItem.Interactivities(0).Name, categoryItem.Interactivities(0).Description})
            End If
            RaiseEvent UpdateNaviagation(Me, _linkCollection)
        Catch ex As Exception
            'throw error if thumbnail event is not working properly
            LogException(ex, _proc)
        End Try


    End Sub
    ''' <summary>
    ''' The packthumbnails clicke event raised from here 
    ''' </summary>
    ''' <param name="sender">packthumbnail</param>
    ''' <param name="e">This is eventargs</param>
    ''' <remarks></remarks>
    Private Sub packThumbnail_Click(ByVal sender As Object, _
                                     ByVal e As EventArgs)

        Dim blnAvailable As Boolean = False

        _proc = CLASSNAME + ".packThumbnail_Click"

        Dim listControls As ArrayList
        Dim packItem As Pack

        Try
            packItem =
                DirectCast(DirectCast(sender, Control).Tag, Pack)
            'get collecton of interactivities item from its tag property
            'display toolbar with controls
            'show thumbnails
            listControls =
                CreateThumbnailsForCategories(packItem)
            ' The checkbox handler reads this pack later. It stays Nothing until a pack has been
            ' opened.
            globalPackItem = packItem
        
            For Each link As LinkLabel In _linkCollection
                If link.Text = packItem.Name Then
                    blnAvailable = True
                    Exit For
                End If
            Next

            If Not blnAvailable Then
                _linkCollection.Add(CreateLink(packItem.Name, sender))
            End If
            CurrentPage = packItem.Name
            'Desplay thumbnails in right hand side panel
            RaiseEvent Display(sender, listControls)

            'Display info, description and checkbox in right hand side panel
            RaiseEvent ShowMainDescription(Me, packItem.Description)
            If packItem.Categories IsNot Nothing AndAlso packItem.Categories.Count > 0 Then
                RaiseEvent ShowInfo(Me, New String(1) {packItem.Categories(0).Name, packItem.Categories(0).Description})
            End If
            RaiseEvent UpdateNaviagation(Me, _linkCollection)

            ' A new checkbox is raised on each pack click, tagged with the pack button.
            RaiseEvent DisplayChkbox(Me, CreateCheckbox(sender))
        Catch ex As Exception
            'throw error in checkbox click
            LogException(ex, _proc)
        End Try

    End Sub
    ''' <summary>
    ''' This method is used to packthumbnail right click 
    ''' </summary>
    ''' <param name="sender">packthumbnail</param>
    ''' <param name="e">thia is mouseeventargs</param>
    ''' <remarks></remarks>
    Private Sub packThumbnail_RightClick(ByVal sender As Object,
                                         ByVal e As MouseEventArgs)
        _proc = CLASSNAME + ".packThumbnail_RightClick"

        'declare context menu
        Dim theoryContextMenu As ContextMenuStrip
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                'create new instance
                theoryContextMenu = New ContextMenuStrip
                'add to context menu
                theoryContextMenu.Tag = sender.Tag
                theoryContextMenu.Items.Add(GetString("ModifyTheoryText"),
                                            My.Resources.mnuAddToMyFavorites, AddressOf ModifyTheory_Click)
                theoryContextMenu.Items.Add(GetString("DeleteTheoryText"),
                                            My.Resources.mnuAssetsInformation, AddressOf DeleteTheory_Click)
                'show context menu
                theoryContextMenu.Show(CType(sender, Control), e.Location)
            End If

        Catch ex As Exception
            'throw error in right click mouse 
            LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' The modifytheory click raised from here.
    ''' </summary>
    ''' <param name="sender">selecttheory</param>
    ''' <param name="e">This is eventargs</param>
    ''' <remarks></remarks>
    Private Sub ModifyTheory_Click(ByVal sender As Object, _
                                   ByVal e As EventArgs)

        _proc = CLASSNAME + ".ModifyTheory_Click"
        Try
            Dim objWizard As New LTWizardController()
            Dim frm As Object
            ' The form is found through the first menu control, so CreateMenuItems must have built
            ' at least one item.
            frm = _menuControlList.Item(0).FindForm()
            LearningTheoryCreation.Utils.mgTvExplorer = frm.trvExplorerView
            ' The selected theory is stored before ModifyLearningTheory is called.
            LearningTheoryCreation.Utils.mgstrSelectedTheory = sender.Owner.Tag.Name
            LearningTheoryCreation.Utils.mgblnIsTheoryModified = True
            objWizard.ModifyLearningTheory(sender.Owner.Tag.Name)

            For Each ctr As Control In _menuControlList
                If ctr.Name = "MyLearningTheories" Then
                    menuControl_Click(ctr, Nothing)
                    Exit For
                End If
            Next

        Catch ex As Exception
            LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' The Deletetheory clicke event reaised from here 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DeleteTheory_Click(ByVal sender As Object, _
                                   ByVal e As EventArgs)
        _proc = CLASSNAME + ".DeleteTheory_Click"

        Try
            If MessageBox.Show(GetString("LearningTheoryDeleteConfirmation"), LicObject.AppName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                'Delete Theory
                DeleteLearningtheory(sender.Owner.Tag.Name)
            End If

            ' The theory list is rebuilt even when the user cancels.
            For Each ctr As Control In _menuControlList
                If ctr.Name = "MyLearningTheories" Then
                    menuControl_Click(ctr, e)
                    Exit For
                End If
            Next

        Catch ex As Exception
            LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' The last outlined thumbnail is kept so its outline can be erased when another is hovered.
    ''' </summary>
    Private prevThumbnail As ThumbnailBase
    ''' <summary>
    ''' This method is used to display thumbnail mouse hover event 
    ''' </summary>
    ''' <param name="sender">thumbnail</param>
    ''' <param name="e">This is eventargs </param>
    ''' <remarks></remarks>
    Private Sub thumbnail_MouseHover(ByVal sender As Object, _
                                     ByVal e As EventArgs)

        _proc = CLASSNAME + ".thumbnail_MouseHover"

        'declare control
        Dim thumbnail As Control
        Dim info() As String
        Dim ctrl As UserControl

        Try
            thumbnail = CType(sender, Control)
            thumbnail.Cursor = Cursors.Hand

            'Display the info of selcted interaction on right 
            info = New String(2) {sender.Tag.name, sender.Tag.Description, Nothing}
            If TypeOf sender Is ThumbnailBase Then
                ctrl = sender
                If prevThumbnail IsNot Nothing Then

                    ' The outline is drawn outside Paint, so invalidating the previous thumbnail
                    ' repaints it without the rectangle.
                    If Not prevThumbnail.Equals(ctrl) Then prevThumbnail.Invalidate()

                End If

                Dim g As Graphics = ctrl.CreateGraphics()

                ' Shrinking the size keeps the edges inside the client area: a 100x80 client gives
                ' a rectangle of 99x78 whose right edge is at x = 99.
                g.DrawRectangle(Pens.Maroon,
                   New Rectangle(ctrl.ClientRectangle.Left, ctrl.ClientRectangle.Top, ctrl.ClientRectangle.Width - 1, ctrl.ClientRectangle.Height - 2))
                prevThumbnail = ctrl
            End If

            RaiseEvent ShowInfo(Me, info)
        Catch ex As Exception
            'throw error if mouse hovers are not properly 
            LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' This method is used to addmyfavrioates click
    ''' </summary>
    ''' <param name="sender">interactivitythumbnails</param>
    ''' <param name="e">This is eventargs</param>
    ''' <remarks></remarks>
    Private Sub AddToMyFavorites_Click(ByVal sender As Object,
                                ByVal e As EventArgs)
        _proc = CLASSNAME + ".AddToMyFavorites_Click"
        Dim interactivityItem As Interactivity
        Try
            interactivityItem = sender.Owner.Tag.Tag

            AddToMyFavorites(interactivityItem)

        Catch ex As Exception
            'throw error if addto myfavriote
            LogException(ex, _proc)
        End Try

    End Sub
    ''' <summary>
    ''' This method is used to Insertclick event 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Insert_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The context menu's Tag is the thumbnail, passed as sender so the click handler can read
        ' its Tag and FindForm.
        Dim item As Object = CType(sender, ToolStripMenuItem).Owner.Tag
        interactivityThumbnail_Click(item, e)
    End Sub
    ''' <summary>
    ''' This method is used to preiew click
    ''' </summary>
    ''' <param name="sender">interactivitythumbnails</param>
    ''' <param name="e">eventargs</param>
    ''' <remarks></remarks>
    Private Sub Preview_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim item As Object = CType(sender, ToolStripMenuItem).Owner.Tag
        RaiseEvent ShowPreview(item, e)

    End Sub
    ''' <summary>
    ''' This method is used to sample website when user clicks 
    ''' </summary>
    ''' <param name="sender"> sampleWebsite</param>
    ''' <param name="e">eventargs</param>
    ''' <remarks></remarks>
    Private Sub ViewWebSiteSample_Click(ByVal sender As Object, ByVal e As EventArgs)

        ' Check  the InteractionName and go to the particular interaction Sample page

        Dim item As Object

        _proc = CLASSNAME + ".Preview_Click"
        Try
            item = CType(sender, ToolStripMenuItem).Owner.Tag
            ' A sample opens only for these three parents; any other CurrentParent does nothing.
            Select Case CurrentParent.ToLower
                Case "myexamples"  ' My Examples 

                    SampleViewOnBelrivoSite(item.Tag.Name)

                Case "myfavorites"

                    SampleViewOnBelrivoSite(item.Tag.Name)

                Case "mylearningtheories"
                    SampleViewOnBelrivoSite(item.Tag.Name)

            End Select
        Catch ex As Exception
            LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' this method is used to samplevieon Belrivosite 
    ''' </summary>
    ''' <param name="interactionName">Interactionname</param>
    ''' <remarks></remarks>
    Private Sub SampleViewOnBelrivoSite(ByVal interactionName As String)
        _proc = CLASSNAME + ".SampleViewOnBelrivoSite"

        Try
            ' The order of these replacements matters. ", " and " - " are handled before "," and "
            ' ", or "A, B" would become "A--B". Example: "Drag, Drop - Quiz" becomes
            ' "Drag-Drop-Quiz" and is then lower-cased.
            If (interactionName.Contains(", ")) Then
                interactionName = interactionName.Replace(", ", "-")
            End If
            If (interactionName.Contains(" - ")) Then
                interactionName = interactionName.Replace(" - ", "-")
            End If
            If (interactionName.Contains(",")) Then
                interactionName = interactionName.Replace(",", "-")
            End If

            If (interactionName.Contains(" ")) Then
                interactionName = interactionName.Replace(" ", "-")
            End If
            ' This comparison runs before lower-casing and is case-sensitive, so only the exact
            ' hyphenated form is renamed.
            If (interactionName.Equals("Info-Peel-Banner")) Then
                interactionName = "memory-aid-peeler"

            End If


            ' Process.Start with a URL opens it in the default browser.
            Process.Start("http://www.samples.example/elearning-interactivity-samples/" + interactionName.ToLower)
        Catch ex As Exception
            LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' This method is used toassetsinfo click
    ''' </summary>
    ''' <param name="sender">interactivitythumbnails</param>
    ''' <param name="e">eventargs</param>
    ''' <remarks></remarks>
    Private Sub AssetInfo_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ShowAssetInfo(sender, e)
    End Sub
    ''' <summary>
    ''' This method is used toremove from my examples
    ''' </summary>
    ''' <param name="sender">interactivitythumbnail</param>
    ''' <param name="e">Eventargs</param>
    ''' <remarks></remarks>
    Private Sub RemoveFromMyExamples_Click(ByVal sender As Object,
                                            ByVal e As EventArgs)
        _proc = CLASSNAME + ".RemoveFromMyExamples_Click"
        Dim thumbnail As ThumbnailBase
        Try
            If (MessageBox.Show(GetString("DeleteInteractivityAlert"), LicObject.INIManager.ApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                thumbnail = sender.Owner.Tag
                ' Playback is stopped before the entry and its folder are removed.
                thumbnail.StopMovie()
                RemoveFromExamples(sender.Owner.Tag.Tag)
            End If
        Catch ex As Exception
            'throw error if remove from myexamples
            LogException(ex, _proc)
        End Try

    End Sub
    ''' <summary>
    ''' This method is used to remove from my Favorites 
    ''' </summary>
    ''' <param name="sender">interactivethumbnail</param>
    ''' <param name="e">This is eventargs</param>
    ''' <remarks></remarks>
    Private Sub RemoveFromMyFavorites_Click(ByVal sender As Object,
                                        ByVal e As EventArgs)
        _proc = CLASSNAME + ".RemoveFromMyFavorites_Click"
        Dim thumbnail As ThumbnailBase
        Try
            If (MessageBox.Show(GetString("DeleteInteractivityFromFavoritesAlert"),
                                LicObject.INIManager.ApplicationName,
                                MessageBoxButtons.YesNo,
                                    MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                thumbnail = sender.Owner.Tag
                thumbnail.StopMovie()
                RemoveFromFavorites(sender.Owner.Tag.Tag)
            End If
        Catch ex As Exception
            'throw error if remove from favourite is not properly
            LogException(ex, _proc)
        End Try

    End Sub
    ''' <summary>
    ''' this method is used to check the checkbox 
    ''' </summary>
    ''' <param name="sender">checkbox</param>
    ''' <param name="e">eventargs</param>
    ''' <remarks></remarks>
    Private Sub CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _proc = CLASSNAME + ".CheckBox_CheckedChanged"
        Try
            Dim types(0) As Type
            Dim constructor As ConstructorInfo
            Dim parameters(0) As [Object]
            Dim listControls As ArrayList
            Dim installPath, ThumbPath As String
            Dim Thumbnail As ThumbnailBase
            Dim thumbAssembly As Assembly
            Dim thumbType As Type
            Dim theCategory As Category

            Dim intItem As Interactivity
            Dim listControlstemp As ArrayList
            Dim blnAvailable As Boolean = False
            Try
                ' The outer Finally restores the arrow cursor even when building the thumbnails
                ' throws.
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' CheckState value 1 is Checked. Unchecked (0) and Indeterminate (2) both rebuild
                ' the category view.
                If sender.CheckState = 1 Then
                    'show all interactivities inside pack
                    'SHOW interactivity thumbnails in right-hand side
                    listControls = New ArrayList
                    installPath = IO.Path.GetDirectoryName(LicObject.INIManager.ApplicationInstallPath)
                    installPath = IIf(installPath Is Nothing, LicObject.INIManager.ApplicationInstallPath, installPath)
                    ThumbPath = installPath & "/Select/Thumbnails/FenroRex.dll"
                    thumbAssembly = Reflection.Assembly.LoadFrom(ThumbPath)
                    thumbType = thumbAssembly.GetType(thumbAssembly.GetName().Name + ".IntThumbNail")
                    types(0) = GetType(Interactivity)
                    constructor = thumbType.GetConstructor(types)
                    parameters = New [Object](0) {}
                    For Each theCategory In globalPackItem.Categories
                        For Each intItem In theCategory.Interactivities
                            parameters(0) = intItem
                            Thumbnail = DirectCast(constructor.Invoke(parameters), ThumbnailBase)
                            Thumbnail.Tag = intItem
                            Thumbnail.TabStop = True
                            AddHandler Thumbnail.InteractivityClicked, AddressOf interactivityThumbnail_Click
                            AddHandler Thumbnail.IntercativityRightClicked, AddressOf interactivityThumbnail_RightClick
                            AddHandler Thumbnail.MouseHover, AddressOf thumbnail_MouseHover
                            ' GotFocus shares the hover handler, so tabbing between thumbnails
                            ' updates the info the same way.
                            AddHandler Thumbnail.GotFocus, AddressOf thumbnail_MouseHover
                            listControls.Add(Thumbnail)
                        Next
                    Next
                    RaiseEvent Display(Me, listControls)
                    RaiseEvent ShowInfo(Me, New String(1) {RaptivityObjects.Common.AllPacks.Item(0).Categories(0).Interactivities(0).Name, RaptivityObjects.Common.AllPacks.Item(0).Categories(0).Interactivities(0).Description})
                Else

                    listControlstemp = CreateThumbnailsForCategories(globalPackItem)

                    For Each link As LinkLabel In _linkCollection
                        If link.Text = globalPackItem.Name Then
                            blnAvailable = True
                            Exit For
                        End If
                    Next

                    If Not blnAvailable Then
                        _linkCollection.Add(CreateLink(globalPackItem.Name, sender))
                    End If
                    CurrentPage = globalPackItem.Name
                    RaiseEvent Display(Me, listControlstemp)
                    ' A pack with no categories throws here; the exception is logged and the
                    ' events after it are skipped.
                    RaiseEvent ShowInfo(Me, New String(1) {globalPackItem.Categories(0).Name, globalPackItem.Categories(0).Description})
                    RaiseEvent ShowMainDescription(Me, globalPackItem.Description)
                    RaiseEvent UpdateNaviagation(Me, _linkCollection)
                    ' A new unchecked checkbox replaces the current one.
                    RaiseEvent DisplayChkbox(Me, CreateCheckbox(sender))

                End If
            Catch ex As Exception
                LogException(ex, _proc)
            End Try
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Arrow
        End Try
    End Sub
#End Region

#Region "Declaration of public Events"
    Public Event Selected(ByVal sender As Object,
                          ByVal cntrl As Control)
    Public Event Display(ByVal sender As Object,
                         ByVal controlList As ArrayList)
    Public Event DisplayChkbox(ByVal sender As Object, ByVal chkBox As CheckBox)
    Public Event ShowInfo(ByVal sender As Object, _
                          ByVal info As String())
    Public Event ShowMainDescription(ByVal sender As Object, _
                                     ByVal description As String)


    Public Event Modified(ByVal sender As Object,
                          ByVal modifiedItem As String)
    Public Event ShowPreview(ByVal sender As Object, _
                              ByVal e As EventArgs)
    Public Event ShowAssetInfo(ByVal sender As Object, _
                                ByVal e As EventArgs)
    ''' <summary>
    ''' The live list is passed, not a copy, and later clicks keep changing it.
    ''' </summary>
    Public Event UpdateNaviagation(ByVal sender As Object, _
                                         ByVal linlList As List(Of LinkLabel))


#End Region


End Class
