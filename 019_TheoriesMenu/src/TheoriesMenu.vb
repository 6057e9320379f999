' Builds a menu of learning theories and drives what is shown when the user clicks or hovers: each
' theory becomes a menu control, a click loads that theory's data on first use and shows its
' categories as thumbnails, and deeper clicks show interactivity thumbnails. All screen updates
' leave through events such as Display, ShowInfo, ShowMainDescription, DisplayChkbox and
' UpdateNaviagation, so the host must handle them for anything to appear. State kept in fields
' links the handlers: globalPackItem, _linkCollection and _checkLink are first set by
' menuControl_Click and are read later by the checkbox, category and hover handlers. Interactivity
' thumbnails are built by reflection from a plug-in assembly. Choosing one stores it in
' Common.SelectedInteractivity and closes the hosting form, and a right-click menu offers
' favorites, insert, preview, web sample and asset info.
Option Explicit On

Imports BasicContorls
Imports RaptivityObjects
Imports System.IO

Public Class TheoriesMenu
    Private Const CLASSNAME As String = "TheoriesMenu"
    ''' <summary>
    ''' Holds the name of the method now running. Each method overwrites it on entry and passes it
    ''' to Common.LogException, so the log shows where an error was caught.
    ''' </summary>
    Private _proc As String = String.Empty
    ''' <summary>
    ''' Fills Common.Theories with a theory's data the first time that theory is opened.
    ''' </summary>
    Private _dataFiller As XmlDataObjectsFiller = New XmlDataObjectsFiller
    ''' <summary>
    ''' Favorites document loaded by AddToMyFavorites. AddAttribute creates its nodes from this
    ''' document, so it must be loaded before AddAttribute runs.
    ''' </summary>
    Private _xmlDoc As Xml.XmlDocument
    Private _menuControlList As ArrayList = New ArrayList()
    ''' <summary>
    ''' Breadcrumb trail sent with UpdateNaviagation. A menu click resets it, a category click
    ''' appends to it, and a hover can rebuild it.
    ''' </summary>
    Private _linkCollection As Generic.List(Of LinkLabel)
    Private _lnk As LinkLabel
    ''' <summary>
    ''' Pack whose categories were shown last. The checkbox handler rebuilds its views from this
    ''' pack.
    ''' </summary>
    Private globalPackItem As Pack
    ''' <summary>
    ''' previewCheck and interactionName are set on each right-click and read later by
    ''' Preview_Click.
    ''' </summary>
    Private previewCheck As Boolean = False
    Private interactionName As String
    ''' <summary>
    ''' The single live context menu. Any previous one is disposed before a new one is made.
    ''' </summary>
    Private _contextMenu As ContextMenuStrip

    Public Event Selected(ByVal sender As Object, ByVal cntrl As Control)
    ''' <summary>
    ''' Carries the list of controls the host should show. The sender is either the control that was
    ''' clicked or this menu object.
    ''' </summary>
    Public Event Display(ByVal sender As Object, ByVal controlList As ArrayList)
    Public Event DisplayChkbox(ByVal sender As Object, ByVal chkBox As CheckBox)
    Public Event ShowInfo(ByVal sender As Object, ByVal info As String())
    Public Event ShowMainDescription(ByVal sender As Object, ByVal description As String)
    Public Event Modified(ByVal sender As Object, ByVal ModifiedItem As String)
    Public Event ShowPreview(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ShowAssetInfo(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event UpdateNaviagation(ByVal sender As Object, ByVal linlList As Generic.List(Of LinkLabel))





    ''' <summary>
    ''' used to add menu controls for the theories
    ''' </summary>
    ''' <param name="menuItems">list of theories</param>
    Public Function CreateMenuItems(ByVal menuItems As MenuItemList) As ArrayList
        ' Makes one menu control per MenuItem. If an item fails, the error is logged and the
        ' controls built so far are returned, so the list can be shorter than the input.
        Dim menuControlList As ArrayList = New ArrayList()
        _proc = "TheoriesMenu.CreateMenuItems"
        Try
            For Each menuItemData As MenuItem In menuItems
                Dim menuControl As BasicContorls.RaptivityMenu = New BasicContorls.RaptivityMenu()
                ' The control name is the item text with spaces removed, e.g. "Foo Bar" becomes
                ' "FooBar".
                menuControl.Name = menuItemData.Text.Replace(" ", "")
                menuControl.MenuDisplayText = menuItemData.Text
                menuControl.MenuBackColor = Common.MENU_BACK_COLOR
                menuControl.MenuForeColor = Common.MENU_FORE_COLOR
                menuControl.IsSeparatorNeeded = menuItemData.IsSeparatorNeeded
                ' The Tag keeps the MenuItem so that menuControl_Click can get the item's data
                ' back from the sender.
                menuControl.Tag = menuItemData
                AddHandler menuControl.MenuClick, AddressOf menuControl_Click
                menuControlList.Add(menuControl)
            Next

        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return menuControlList
    End Function

    ''' <summary>
    ''' Opens a theory. It is raised by a menu control's MenuClick and also called directly by
    ''' Link_Click with e = Nothing. The sender's Tag must be a MenuItem.
    ''' </summary>
    Private Sub menuControl_Click(ByVal sender As Object, ByVal e As System.EventArgs)


        _proc = "TheoriesMenu.menuControl_Click"
        Try
            RaiseEvent Selected(Me, CType(sender, Control))
            Dim menuItemData As MenuItem = DirectCast(sender.Tag, MenuItem)

            ' Theories are cached by Name, so data is filled only on the first click and later
            ' clicks reuse the cached pack.
            If Not Common.Theories.ContainsKey(menuItemData.Name) Then
                _dataFiller.FillDataForTheory(menuItemData)
            End If
            'showing the page info
            Common.CurrentParent = menuItemData.Name
            ' CreateThumbnailsForCategories also records this pack in globalPackItem for the
            ' checkbox and hover handlers.
            Dim thumbnailList As ArrayList = CreateThumbnailsForCategories(Common.Theories(menuItemData.Name))
            ' Starts a fresh trail. _checkLink keeps the theory link so thumbnail_MouseHover can
            ' put it back as the first entry when it rebuilds the trail.
            _linkCollection = New Generic.List(Of LinkLabel)
            _checkLink = CreateLink(menuItemData.Text, CType(sender, Control))
            _linkCollection.Add(CreateLink(menuItemData.Text, CType(sender, Control)))
            Common.CurrentPage = menuItemData.Name
            RaiseEvent UpdateNaviagation(Me, _linkCollection)

            RaiseEvent Display(sender, thumbnailList)
            'state title Description and Description of the first category
            RaiseEvent ShowInfo(Me, New String() {Common.Theories(menuItemData.Name).Categories(0).Name, Common.Theories(menuItemData.Name).Categories(0).Description})
            RaiseEvent ShowMainDescription(Me, Common.Theories(menuItemData.Name).Description)
            ' The checkbox Tag holds the menu control that was clicked.
            RaiseEvent DisplayChkbox(Me, CreateCheckbox(CType(sender, Control)))
            Common.blnSearchedInteractivities = False
        Catch ex As Exception
            Common.LogException(ex, _proc)

        End Try

    End Sub


    ''' <summary>
    ''' Handles a breadcrumb link. The link's Tag is the control given to CreateLink, and only links
    ''' tagged with a menu control do anything. Links tagged with a category button, checkbox or
    ''' thumbnail are ignored.
    ''' </summary>
    Private Sub Link_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        _proc = "TheoriesMenu.Link_Click"
        Try
            If TypeOf (sender.Tag) Is RaptivityMenu Then
                ' Tag.Tag.Name is the MenuItem name, which menuControl_Click stored as
                ' CurrentPage. A different theory is reopened. If the theory is already the
                ' current page, it is reopened only for the four names listed; otherwise the click
                ' does nothing.
                If sender.Tag.Tag.Name <> Common.CurrentPage Then
                    menuControl_Click(sender.Tag, Nothing)
                ElseIf sender.Tag.Tag.Name.Equals("Bloom's Taxonomy") OrElse sender.Tag.Tag.Name.Equals("Gagne's Nine Events") OrElse sender.Tag.Tag.Name.Equals("Keller's ARCS Model") OrElse sender.Tag.Tag.Name.Equals("Experiential Learning") Then
                    menuControl_Click(sender.Tag, Nothing)
                End If
            End If
        Catch ex As Exception
            Common.LogException(ex, _proc)

        End Try
    End Sub

    ''' <summary>
    ''' Makes a fixed 140x18 link with ellipsis so long names are cut off. Its Tag is the control
    ''' that Link_Click navigates back to.
    ''' </summary>
    Private Function CreateLink(ByVal controlText As String, ByVal controlTag As Control) As LinkLabel
        _proc = "TheoriesMenu.CreateLink"
        Dim lnk As LinkLabel = New LinkLabel()
        Try
            lnk = New LinkLabel()
            lnk.AutoSize = False
            lnk.Size = New Size(140, 18)
            lnk.AutoEllipsis = True
            lnk.Text = controlText
            lnk.Tag = controlTag
            AddHandler lnk.Click, AddressOf Link_Click
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return lnk
    End Function


    ''' <summary>
    ''' Makes one button per category and sets globalPackItem as a side effect, even when the pack
    ''' has no categories.
    ''' </summary>
    Private Function CreateThumbnailsForCategories(ByVal packItem As Pack) As ArrayList
        _proc = "TheoriesMenu.CreateThumbnailsForCategories"
        Dim _ThumbnailList As ArrayList = New ArrayList()
        Try
            globalPackItem = packItem
            For Each categoryItem As Category In packItem.Categories
                Dim categoryThumbnail As RaptivityButton.VistaButton = Common.CreateButton()
                ' If a category image fails to load, the error is logged and the button is still
                ' added, without an image.
                Try
                    categoryThumbnail.Image = Image.FromFile(categoryItem.Codebase)
                Catch ex As Exception
                    Common.LogException(ex, _proc)
                End Try
                categoryThumbnail.Text = categoryItem.Name
                ' A Category Tag is what categoryThumbnail_Click reads. thumbnail_MouseHover also
                ' checks for it by type name to skip the trail rebuild.
                categoryThumbnail.Tag = categoryItem
                AddHandler categoryThumbnail.Click, AddressOf categoryThumbnail_Click

                AddHandler categoryThumbnail.MouseHover, AddressOf thumbnail_MouseHover
                _ThumbnailList.Add(categoryThumbnail)


            Next
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return _ThumbnailList
    End Function
    ''' <summary>
    ''' First link of the trail made by the last menu click. thumbnail_MouseHover reuses it as the
    ''' start of a rebuilt trail.
    ''' </summary>
    Dim _checkLink As LinkLabel
    ''' <summary>
    ''' Makes a fresh, unchecked checkbox at a fixed position (465,3) with its text from resources.
    ''' Its Tag holds the given control, and its CheckedChanged is wired to switch views.
    ''' </summary>
    Private Function CreateCheckbox(ByVal controlTag As Control) As CheckBox
        _proc = "TheoriesMenu.CreateCheckbox"
        Dim chkbox As CheckBox = New CheckBox()
        Try
            chkbox = New CheckBox()
            chkbox.AutoSize = False
            chkbox.Size = New Size(160, 18)
            chkbox.Location = New Point(465, 3)
            chkbox.Checked = False
            chkbox.BackColor = Color.Transparent
            chkbox.ForeColor = Color.White
            chkbox.Font = New System.Drawing.Font("Arial", 9, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
            chkbox.Text = Common.GetString("CheckboxName")

            chkbox.Tag = controlTag
            AddHandler chkbox.CheckedChanged, AddressOf CheckBox_CheckedChanged
        Catch ex As Exception
            RaptivityObjects.Common.LogException(ex, _proc)
        End Try
        Return chkbox
    End Function

    ''' <summary>
    ''' Checked shows every interactivity from every category of globalPackItem in one flat list.
    ''' Unchecked goes back to the category view for the same pack.
    ''' </summary>
    Private Sub CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        _proc = "TheoriesMenu.CheckBox_CheckedChanged"
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Late-bound test: a CheckState of 1 is CheckState.Checked.
            If sender.CheckState = 1 Then
                Dim _ThumbnailList As ArrayList = New ArrayList()
                'creation of reflection method only once and calling in for each cycle
                Dim rootPath As String = System.IO.Path.GetDirectoryName(Common.LicObject.INIManager.ApplicationInstallPath)
                rootPath = CType(IIf(rootPath Is Nothing, Common.LicObject.INIManager.ApplicationInstallPath, rootPath), String)
                Dim assemblyFileName As String = rootPath + "/Select" + "/Thumbnails" + "/FenroRex.dll"
                ' Loads the thumbnail plug-in from Select/Thumbnails under the root. It looks up
                ' the type "<assembly name>.IntThumbNail" and its constructor that takes one
                ' Interactivity, once, then invokes that constructor for each item. If the type is
                ' missing, GetType returns Nothing, the next call throws, and the error is logged.
                Dim objDll As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(assemblyFileName)
                Dim thumbnailType As Type = objDll.GetType(objDll.GetName().Name + ".IntThumbNail")
                Dim constructorParams(0) As Type
                constructorParams(0) = GetType(Interactivity)
                Dim thumbnailConstructor As System.Reflection.ConstructorInfo = thumbnailType.GetConstructor(constructorParams)
                ' One argument array is reused. Each Invoke reads the element set just before it.
                Dim objParams(0) As Object
                For Each categoryItem As Category In globalPackItem.Categories
                    For Each intr As Interactivity In categoryItem.Interactivities
                        objParams(0) = intr
                        ' CurrentCategory is updated to each item's category before its thumbnail
                        ' is built, and ends as the last category's name.
                        Common.CurrentCategory = categoryItem.Name
                        Dim intrThumb As ThumbnailInterface.ThumbnailBase = CType(thumbnailConstructor.Invoke(objParams), ThumbnailInterface.ThumbnailBase)
                        intrThumb.Tag = intr
                        intrThumb.TabStop = True
                        AddHandler intrThumb.InteractivityClicked, AddressOf interactivityThumbnail_Click
                        AddHandler intrThumb.IntercativityRightClicked, AddressOf interactivityThumbnail_RightClick
                        AddHandler intrThumb.MouseHover, AddressOf thumbnail_MouseHover
                        ' GotFocus goes to the same handler as hover, so moving keyboard focus
                        ' with TabStop shows the same info, trail and border.
                        AddHandler intrThumb.GotFocus, AddressOf thumbnail_MouseHover
                        _ThumbnailList.Add(intrThumb)
                    Next
                Next
                RaiseEvent Display(Me, _ThumbnailList)
                'quick fix for theme based search
                RaiseEvent ShowInfo(Me, New String() {globalPackItem.Categories(0).Interactivities(0).Name, globalPackItem.Categories(0).Interactivities(0).Description})

            Else
                ' The flag records whether a link with the pack's name is already in the trail, so
                ' unchecking again does not add a duplicate.
                Dim flag As Boolean = False

                Dim _ThumbnailList As ArrayList = CreateThumbnailsForCategories(globalPackItem)
                For Each lnk As LinkLabel In _linkCollection
                    If lnk.Text = globalPackItem.Name Then
                        flag = True
                        Exit For
                    End If
                Next
                If Not flag Then
                    ' The new link's Tag is this checkbox. Because Link_Click only acts on
                    ' menu-control tags, clicking this link does nothing.
                    _linkCollection.Add(CreateLink(globalPackItem.Name, CType(sender, Control)))
                End If
                Common.CurrentPage = globalPackItem.Name
                RaiseEvent Display(Me, _ThumbnailList)
                RaiseEvent ShowInfo(Me, New String() {globalPackItem.Categories(0).Name, globalPackItem.Categories(0).Description})
                RaiseEvent ShowMainDescription(Me, globalPackItem.Description)
                RaiseEvent UpdateNaviagation(Me, _linkCollection)
                ' A new checkbox replaces the shown one. Its Tag is the old checkbox that raised
                ' this event.
                RaiseEvent DisplayChkbox(Me, CreateCheckbox(CType(sender, Control)))

            End If
        Catch ex As Exception
            Common.LogException(ex, _proc)
        Finally
            ' Puts the arrow cursor back whether the rebuild succeeded or failed.
            Cursor.Current = Cursors.Arrow

        End Try
    End Sub

    ''' <summary>
    ''' The sender's Tag is an Interactivity, read late-bound. Preview-only items open the web
    ''' sample and select nothing. An item whose lowercased pack name matches the resource
    ''' "powerpackname" stops with a message if that pack is not activated. Otherwise the item
    ''' becomes Common.SelectedInteractivity and the hosting form is closed, which is how the choice
    ''' reaches the caller. Insert_Click also calls this, passing the thumbnail as sender.
    ''' </summary>
    Private Sub interactivityThumbnail_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        _proc = "TheoriesMenu.interactivityThumbnail_Click"
        Try
            Dim packName As String = CType(sender.tag.PackName, String)


            ' Cleared first so every early exit leaves no selection.
            Common.SelectedInteractivity = Nothing
            If CType(sender.tag.IsPreviewOnly, Boolean) Then
                SampleViewOnRaptivitySite(sender.tag.Name)
            ElseIf packName.ToString.ToLower.Equals(Common.GetString("powerpackname")) Then
                If Common.LicObject.NonActivatedPacks.Contains(packName) Then
                    Dim text As String = packName + " " + Common.GetString("powerpackActivate") + packName + "."
                    MessageBox.Show(text, Common.GetAppName(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' The insert count is updated only when the application name, lowercased, equals
                ' the literal checked here.
                If Common.GetAppName().ToLower.Equals("raptivity") Then
                    Common.LicObject.UpdateInteractivityInsertCount(packName)
                End If
                Common.SelectedInteractivity = DirectCast(sender.tag, Interactivity)
                DirectCast(sender, System.Windows.Forms.Control).FindForm.Close()
            Else
                If Common.GetAppName().ToLower.Equals("raptivity") Then
                    Common.LicObject.UpdateInteractivityInsertCount(packName)
                End If
                Common.SelectedInteractivity = DirectCast(sender.tag, Interactivity)
                DirectCast(sender, System.Windows.Forms.Control).FindForm.Close()
            End If
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' The sender is either a thumbnail or a LinkLabel whose Tag is a thumbnail. For a label, the
    ''' menu is placed by adding the label's Top to the click's Y.
    ''' </summary>
    Private Sub interactivityThumbnail_RightClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim thumbnail As ThumbnailInterface.ThumbnailBase
            Dim location As Point
            ' Reset on every right-click so Preview_Click never sees a flag left from an earlier
            ' item.
            previewCheck = False
            interactionName = ""
            If TypeOf (sender) Is LinkLabel Then
                thumbnail = CType(sender.Tag, ThumbnailInterface.ThumbnailBase)
                location = New Point(e.X, e.Y + sender.Top)
            Else
                thumbnail = CType(sender, ThumbnailInterface.ThumbnailBase)
                location = e.Location
            End If
            If CType(thumbnail.Tag.IsPreviewOnly, Boolean) Then
                previewCheck = True
                interactionName = CType(thumbnail.Tag.Name, String)
            End If
            ' Disposes the previous menu so that only one stays alive.
            If _contextMenu IsNot Nothing Then
                _contextMenu.Dispose()
            End If
            Dim cms As ContextMenuStrip = New ContextMenuStrip()
            _contextMenu = cms
            ' Every menu handler reaches the item through Owner.Tag (the thumbnail) and from there
            ' through .Tag (the Interactivity).
            cms.Tag = thumbnail
            cms.Items.Add(Common.GetString("AddToMyFavoritesText"), My.Resources.mnuAddToMyFavorites, AddressOf AddToMyFavorites_Click)
            cms.Items.Add(Common.GetString("InsertText"), My.Resources.mnuInsert, AddressOf Insert_Click)
            cms.Items.Add(Common.GetString("PreviewText"), My.Resources.mnuPreview, AddressOf Preview_Click)
            cms.Items.Add(Common.GetString("InteractionSample"), My.Resources.mnuInteractionSample, AddressOf ViewWebSiteSample_Click)
            cms.Items.Add(Common.GetString("InformationandChecklistText"), My.Resources.mnuAssetsInformation, AddressOf AssetInfo_Click)
            cms.Show(thumbnail, location)
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' Turns an interaction name into a web slug and opens it with the shell's default handler. The
    ''' order matters: ", " and " - " are replaced before single commas and spaces. For example,
    ''' "Quiz, Multi Choice - Basic" becomes "Quiz-Multi Choice - Basic", then "Quiz-Multi
    ''' Choice-Basic", then "Quiz-Multi-Choice-Basic", and is lowercased at the end. Replacing
    ''' spaces first would turn " - " into "---".
    ''' </summary>
    Private Function SampleViewOnRaptivitySite(ByVal interactionName As String)
        _proc = "TheoriesMenu.SampleViewOnRaptivitySite"

        Try
            If interactionName.Contains(", ") Then
                interactionName = interactionName.Replace(", ", "-")
            End If
            If interactionName.Contains(" - ") Then
                interactionName = interactionName.Replace(" - ", "-")
            End If
            If interactionName.Contains(",") Then
                interactionName = interactionName.Replace(",", "-")
            End If
            If interactionName.Contains(" ") Then
                interactionName = interactionName.Replace(" ", "-")
            End If
            ' This is compared before lowercasing, so the match is case-sensitive.
            If interactionName.Equals("Info-Peel-Banner") Then
                interactionName = "memory-aid-peeler"
            End If
            Dim contact_URL As String = "http://www.samples.example/elearning-interactivity-samples/" + (interactionName.ToLower)
            System.Diagnostics.Process.Start(contact_URL)

        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Function
    Private Sub AddToMyFavorites_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        _proc = "TheoriesMenu.AddToMyFavorites_Click"
        Try

            ' The sender is the menu item. Its Owner is the context menu, whose Tag is the
            ' thumbnail, whose Tag is the Interactivity.
            AddToMyFavorites(CType(sender.Owner.Tag.Tag, Interactivity))

        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' Adds an interactivity to the shared favorites file. Preview-only items are refused with a
    ''' message. An item whose swf file name is already listed gets an "already present" message and
    ''' is not added again. If the file has no Catagory node, nothing happens and no message is
    ''' shown.
    ''' </summary>
    Public Sub AddToMyFavorites(ByVal interactivityItem As Interactivity)
        Dim packName As Xml.XmlNode
        Dim packFound As Boolean = False
        _proc = "TheoriesMenu.AddToMyFavorite"

        Try
            If interactivityItem.IsPreviewOnly Then
                MessageBox.Show(Common.GetString("AvailabilityMessage") + " " + interactivityItem.PackName, Common.GetAppName())
                Exit Sub
            End If
            _xmlDoc = New Xml.XmlDocument
            ' Setting the resolver to Nothing stops the loader from fetching external resources
            ' named in the file.
            _xmlDoc.XmlResolver = Nothing
            _xmlDoc.Load(RaptivityObjects.Common.AllUsersMyFavoritesXmlPath)
            If Not _xmlDoc Is Nothing Then
                ' New entries always go under the first Catagory node.
                packName = _xmlDoc.SelectSingleNode("//Catagories/Catagory")
                If Not packName Is Nothing Then
                    ' Duplicates are found by the swf attribute, which holds only the file name of
                    ' Codebase.
                    Dim interactionNode As Xml.XmlNode = _xmlDoc.SelectSingleNode("//Catagories//Catagory//Interaction[@swf='" + Path.GetFileName(interactivityItem.Codebase) + "']")
                    If interactionNode Is Nothing Then
                        interactionNode = _xmlDoc.CreateNode(Xml.XmlNodeType.Element, "Interaction", "")
                        AddAttribute(interactionNode, "name", interactivityItem.Name)
                        AddAttribute(interactionNode, "xmlFile", Path.GetFileName(interactivityItem.IDXFilePath))
                        AddAttribute(interactionNode, "swf", Path.GetFileName(interactivityItem.Codebase))
                        AddAttribute(interactionNode, "description", interactivityItem.Description)
                        ' For one specific pack the path is empty. Otherwise it is the grandparent
                        ' folder of Codebase, e.g. C:\P\A\Swf\x.swf gives C:\P\A. IIf evaluates
                        ' both branches, so GetDirectoryName runs even when the empty value is
                        ' chosen.
                        Dim interactionPath As String = CType(IIf(interactivityItem.PackName = "IT Pack", "", Path.GetDirectoryName(Path.GetDirectoryName(interactivityItem.Codebase))), String)
                        AddAttribute(interactionNode, "path", interactionPath)
                        ' Numbers and Booleans are stored as strings, e.g. "True" or "False".
                        AddAttribute(interactionNode, "width", CType(interactivityItem.Width, String))
                        AddAttribute(interactionNode, "height", CType(interactivityItem.Height, String))
                        AddAttribute(interactionNode, "pack", interactivityItem.PackName)
                        AddAttribute(interactionNode, "FlexiIM", CType(interactivityItem.IsFlexibilityEnabled, String))
                        AddAttribute(interactionNode, "FlexibilityInformation", interactivityItem.FlexibilityInformation)
                        AddAttribute(interactionNode, "SoundEnabled", CType(interactivityItem.IsSoundEnabled, String))
                        AddAttribute(interactionNode, "SoundInformation", interactivityItem.SoundInformation)
                        AddAttribute(interactionNode, "Is508", CType(interactivityItem.Is508Compliant, String))
                        AddAttribute(interactionNode, "Is508Information", interactivityItem.Standard508Information)
                        AddAttribute(interactionNode, "IsSnapEnabled", CType(interactivityItem.IsSnapEnabled, String))
                        AddAttribute(interactionNode, "SnapInformation", interactivityItem.SnapInformation)
                        AddAttribute(interactionNode, "IsXMLImportExportEnabled", CType(interactivityItem.IsXMLImportExportEnabled, String))
                        AddAttribute(interactionNode, "XMLImportExportInformation", interactivityItem.XMLImportExportInformation)
                        'Adding 'IsHTML5Enabled' and 'HTML5Information' attributes for supporting HTML5
                        ' On applying update the value is reset to empty, therefore didnt add empty check for added attributes
                        Try
                            AddAttribute(interactionNode, "IsHTML5Enabled", CType(interactivityItem.IsHTML5Enabled, String))
                            AddAttribute(interactionNode, "HTML5Information", interactivityItem.HTML5Information)
                        Catch ex As System.Exception

                        End Try
                        ' The entry is attached, saved to disk at once, and only then is Modified
                        ' raised so the host can reload favorites.
                        packName.AppendChild(interactionNode)
                        _xmlDoc.Save(RaptivityObjects.Common.AllUsersMyFavoritesXmlPath)

                        RaiseEvent Modified(Me, "MyFavorites")


                        MsgBox(Common.GetString("InteractionModelAddedText"), MsgBoxStyle.Information, Common.GetAppName())
                    Else
                        MessageBox.Show(Common.GetString("InteractionModelAlreadyPresentText"), Common.GetAppName())
                    End If
                End If
            End If

        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub
    ''' <summary>
    ''' Creates the attribute from _xmlDoc. SetNamedItem replaces any attribute with the same name
    ''' already on the node.
    ''' </summary>
    Private Sub AddAttribute(ByVal xNode As Xml.XmlNode, ByVal attributeName As String, ByVal attributeValue As String)
        _proc = "TheoriesMenu.AddAttribute"
        Try
            Dim attribute As Xml.XmlNode = _xmlDoc.CreateNode(Xml.XmlNodeType.Attribute, attributeName, "")
            attribute.Value = attributeValue
            xNode.Attributes.SetNamedItem(attribute)
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try

    End Sub

    Private Sub Insert_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same result as clicking the thumbnail itself: the thumbnail is passed as the sender.
        interactivityThumbnail_Click(CType(sender, ToolStripMenuItem).Owner.Tag, e)
    End Sub

    ''' <summary>
    ''' Uses the previewCheck set by the last right-click. A preview-only item shows a local preview
    ''' only if the pack's Samples\Content\Video folder exists and holds files, and only when the
    ''' hovered item was not from the flagged pack. In every other preview-only case it opens the
    ''' web sample. A normal item always raises ShowPreview with the thumbnail as the sender.
    ''' </summary>
    Private Sub Preview_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        _proc = "TheoriesMenu.Preview_Click"
        Try
            Dim tempCurrentThumbnailBase As Object
            tempCurrentThumbnailBase = CType(sender, ToolStripMenuItem).Owner.Tag
            If previewCheck Then
                ' Common.packName and Common.ITPackCheck are set by thumbnail_MouseHover, so this
                ' depends on the item having been hovered first.
                If Not Common.ITPackCheck AndAlso Directory.Exists(Common.IMPacksFolderPath + "\" + Common.packName + "\Samples\Content\Video") Then
                    If Directory.GetFiles(Common.IMPacksFolderPath + "\" + Common.packName + "\Samples\Content\Video").Length > 0 Then

                        RaiseEvent ShowPreview(tempCurrentThumbnailBase, e)

                    Else
                        SampleViewOnRaptivitySite(interactionName)
                    End If


                Else
                    SampleViewOnRaptivitySite(interactionName)
                End If
            Else
                RaiseEvent ShowPreview(tempCurrentThumbnailBase, e)
            End If
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' Always opens the web sample for the item, whatever previewCheck says.
    ''' </summary>
    Private Sub ViewWebSiteSample_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        _proc = "TheoriesMenu.Preview_Click"
        Try
            Dim tempCurrentThumbnailBase As Object
            tempCurrentThumbnailBase = CType(sender, ToolStripMenuItem).Owner.Tag
            SampleViewOnRaptivitySite(CType(tempCurrentThumbnailBase.Tag.Name, String))

        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub
    Private Sub AssetInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender is the menu item, so the host has to reach the thumbnail through its
        ' Owner.Tag.
        RaiseEvent ShowAssetInfo(sender, e)
    End Sub

    ''' <summary>
    ''' Shows the interactivity thumbnails of one category. The category link is added to the
    ''' current trail rather than starting a new one, so repeated category clicks make the trail
    ''' longer.
    ''' </summary>
    Private Sub categoryThumbnail_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        _proc = "TheoriesMenu.categoryThumbnail_Click"
        Dim _category As Category = CType(CType(sender, Control).Tag, Category)
        Dim _ThumbnailList As ArrayList = New ArrayList()
        Try
            ' The link's Tag is the category button, so Link_Click ignores clicks on it.
            _linkCollection.Add(CreateLink(_category.Name, CType(sender, Control)))
            Common.CurrentPage = _category.Name

            'creation of reflection method only once and calling in for each cycle
            Dim rootPath As String = System.IO.Path.GetDirectoryName(Common.LicObject.INIManager.ApplicationInstallPath)
            rootPath = CType(IIf(rootPath Is Nothing, Common.LicObject.INIManager.ApplicationInstallPath, rootPath), String)
            Dim assemblyFileName As String = rootPath + "/Select" + "/Thumbnails" + "/FenroRex.dll"
            Dim objDll As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(assemblyFileName)
            Dim thumbnailType As Type = objDll.GetType(objDll.GetName().Name + ".IntThumbNail")
            Dim constructorParams(0) As Type
            constructorParams(0) = GetType(Interactivity)
            Dim thumbnailConstructor As System.Reflection.ConstructorInfo = thumbnailType.GetConstructor(constructorParams)
            Dim objParams(0) As Object
            For Each intr As Interactivity In _category.Interactivities
                objParams(0) = intr
                Dim intrThumb As ThumbnailInterface.ThumbnailBase = CType(thumbnailConstructor.Invoke(objParams), ThumbnailInterface.ThumbnailBase)
                intrThumb.Tag = intr
                AddHandler intrThumb.InteractivityClicked, AddressOf interactivityThumbnail_Click
                AddHandler intrThumb.IntercativityRightClicked, AddressOf interactivityThumbnail_RightClick
                AddHandler intrThumb.MouseHover, AddressOf thumbnail_MouseHover
                _ThumbnailList.Add(intrThumb)
            Next
            RaiseEvent Display(sender, _ThumbnailList)
            ' ShowInfo is raised only when the category has items, so an empty category keeps the
            ' last info shown.
            If _category.Interactivities.Count > 0 Then
                RaiseEvent ShowInfo(Me, New String() {_category.Interactivities(0).Name, _category.Interactivities(0).Description})
            End If
            RaiseEvent ShowMainDescription(Me, _category.Description)
            RaiseEvent UpdateNaviagation(Me, _linkCollection)
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' The last thumbnail that got a border. Invalidating it erases that border when another
    ''' thumbnail is hovered.
    ''' </summary>
    Private prevThumbnail As ThumbnailInterface.ThumbnailBase

    ''' <summary>
    ''' Handles hover, and focus on interactivity thumbnails, for both category buttons and
    ''' interactivity thumbnails, reading Name and Description from the Tag late-bound. For
    ''' interactivities, it rebuilds the trail when no link is tagged with this control, draws a
    ''' temporary border, and always raises ShowInfo.
    ''' </summary>
    Private Sub thumbnail_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        _proc = "TheoriesMenu.thumbnail_MouseHover"
        Try
            Dim cnt As Control = CType(sender, Control)
            cnt.Cursor = Cursors.Hand

            ' An array declared with (2) has three elements. Only the first two are filled and the
            ' third stays Nothing.
            Dim _menuItemInfo(2) As String
            _menuItemInfo(0) = CType(sender.Tag.name, String)
            _menuItemInfo(1) = CType(sender.Tag.Description, String)
            If Not sender.Tag.GetType.Name.Equals("Category") Then
                ' Rebuilds the trail as the theory link, then the current page, then the pack
                ' link. mouseHoverCheck is True after a rebuild and False when a link for this
                ' control already exists.
                If Not _linkCollection.Exists(Function(l As LinkLabel) l.Tag Is sender) Then
                    _linkCollection = New Generic.List(Of LinkLabel)
                    _linkCollection.Add(_checkLink)
                    _linkCollection.Add(CreateLink(Common.CurrentPage, CType(sender, Control)))
                    ''if item is itpack item
                    If sender.Tag.PackName.Equals("IT Pack") Then
                        _linkCollection.Add(CreateLink("Raptivity", CType(sender, Control)))
                        Common.ITPackCheck = True
                    Else
                        _linkCollection.Add(CreateLink(CType(sender.Tag.PackName, String), CType(sender, Control)))
                        Common.ITPackCheck = False
                        Common.packName = CType(sender.Tag.PackName, String)
                    End If
                    RaiseEvent UpdateNaviagation(Me, _linkCollection)
                    Common.mouseHoverCheck = True
                Else
                    Common.mouseHoverCheck = False
                End If
            End If


            If TypeOf sender Is ThumbnailInterface.ThumbnailBase Then
                Dim chkCnt As UserControl = CType(sender, UserControl)
                If prevThumbnail IsNot Nothing Then
                    If Not prevThumbnail.Equals(chkCnt) Then
                        prevThumbnail.Invalidate()
                    End If
                End If

                ' The border is drawn straight onto the control's surface and is not kept, so it
                ' disappears on the next repaint. The rectangle is shrunk by 1 in width and 2 in
                ' height so it stays inside the client area.
                Using g As Graphics = chkCnt.CreateGraphics
                ' A stock pen owned by the Pens class, so it is not disposed here.
                Dim p As Pen = Pens.Maroon


                g.DrawRectangle(p, New Rectangle(chkCnt.ClientRectangle.Left, chkCnt.ClientRectangle.Top, chkCnt.ClientRectangle.Width - 1, chkCnt.ClientRectangle.Height - 2))
                End Using
                prevThumbnail = CType(chkCnt, ThumbnailInterface.ThumbnailBase)

            End If

            RaiseEvent ShowInfo(Me, _menuItemInfo)

        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub
End Class
