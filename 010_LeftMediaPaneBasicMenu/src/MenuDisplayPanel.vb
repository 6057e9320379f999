' Builds the left-pane browsing menu of a picker for interactivities. It turns packs, merged
' categories, select packs and interaction models into thumbnail controls and hands them to the
' host through events rather than placing them itself. A menu click (menuControl_Click) starts a
' breadcrumb list of LinkLabels, pack and category clicks append to it, and Link_Click walks back
' along it. Clicking an interactivity thumbnail stores it in Common.SelectedInteractivity and
' closes the form, while its right-click menu offers favorites, insert, preview, a web sample and
' asset info. The merged All Categories pack is built on a BackgroundWorker started by the
' constructor, guarded by a lock shared with the menu handler.
Imports RaptivityObjects
Imports RaptivityButton
Imports ThumbnailInterface
Imports System.Xml
Imports System.Windows.Forms
Imports System.Reflection
Imports System.ComponentModel
Imports BasicContorls
Imports System.Diagnostics
Imports System.IO


Public Class MenuDisplayPanel
    Const CLASSNAME As String = "MenuDisplayPanel"
    ''' <summary>
    ''' Name of the method now running, passed to Common.LogException; every method overwrites it,
    ''' so after a nested call it holds the inner method's name until the outer one sets it again.
    ''' </summary>
    Private _proc As String = String.Empty
    ''' <summary>
    ''' Loads select packs into Common.SelectPacks on first use by the two select menus.
    ''' </summary>
    Private _dataFiller As New XmlDataObjectsFiller
    ''' <summary>
    ''' Favorites document; AddToMyFavorites assigns it and AddAttribute creates attribute nodes
    ''' from it, so AddAttribute must only run after that assignment.
    ''' </summary>
    Private _xmlDoc As XmlDocument
    ''' <summary>
    ''' Menu controls built by CreateMenuItems; repeated calls keep appending to this one list.
    ''' </summary>
    Private _menuControlList As New ArrayList
    ''' <summary>
    ''' Breadcrumb links: menuControl_Click replaces it with a one-link list, pack and category
    ''' clicks append, and Link_Click truncates it. The handlers that append assume a menu click has
    ''' created it first.
    ''' </summary>
    Private _linkCollection As List(Of LinkLabel)
    Private _lnk As LinkLabel
    Private _allCategoryThumbnails As ArrayList
    Private _allSelectCategoryThumbnails As ArrayList
    Private _worker As BackgroundWorker
    ''' <summary>
    ''' Merged categories of all packs, filled by whichever of worker_DoWork or the All Categories
    ''' menu case gets the lock first; Nothing until then.
    ''' </summary>
    Private _allCategoriesPack As Pack
    ''' <summary>
    ''' Guards the check-and-build of _allCategoriesPack, so a click during the background build
    ''' waits for it instead of merging a second time.
    ''' </summary>
    Private ReadOnly _allCategoriesLock As New Object
    ''' <summary>
    ''' Right-click menu now open; kept so the next right-click can dispose it and its images.
    ''' </summary>
    Private _contextMenu As ContextMenuStrip
    ''' <summary>
    ''' Pack last opened by packThumbnail_Click; CheckBox_CheckedChanged rebuilds its view from it,
    ''' so the checkbox must follow a pack click.
    ''' </summary>
    Private globalPackItem As Pack

    Public Event Selected(ByVal sender As Object, ByVal cntrl As System.Windows.Forms.Control)
    ''' <summary>
    ''' Carries the thumbnail controls for the host to place.
    ''' </summary>
    Public Event Display(ByVal sender As Object, ByVal controlList As ArrayList)
    ''' <summary>
    ''' Carries the show-all-interactivities checkbox made by CreateCheckbox after a pack is opened.
    ''' </summary>
    Public Event DisplayChkbox(ByVal sender As Object, ByVal chkBox As CheckBox)
    ''' <summary>
    ''' Element order is name, then description, then, from thumbnail_MouseHover only, pack name and
    ''' category name; every other raiser sends two elements.
    ''' </summary>
    Public Event ShowInfo(ByVal sender As Object, ByVal info As String())
    Public Event ShowMainDescription(ByVal sender As Object, ByVal description As String)
    Public Event Modified(ByVal sender As Object, ByVal modifiedItem As String)
    Public Event ShowPreview(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ShowAssetInfo(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Sends the current breadcrumb list after each navigation step.
    ''' </summary>
    Public Event UpdateNaviagation(ByVal sender As Object, ByVal linlList As List(Of LinkLabel))

    ''' <summary>
    ''' Thumbnail that last got the hover outline, so the next hover can erase it.
    ''' </summary>
    Private prevThumbnail As ThumbnailBase = Nothing

#Region "Methods"
    ''' <summary>
    ''' Starts the background merge at construction so it can finish before All Categories is first
    ''' clicked.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LoadText()
        CreateAllCategoriesThumbnails()
    End Sub

    ''' <summary>
    ''' Public, so the five designer menus' labels can be reapplied from Common.GetString at any
    ''' time after construction.
    ''' </summary>
    Public Sub LoadText()
        mnuInteractionModels.MenuDisplayText = Common.GetString("AllIntercationModelsText")
        mnuAllSelectCategories.MenuDisplayText = Common.GetString("AllSelectCategoriesText")
        mnuAllSelectPacks.MenuDisplayText = Common.GetString("AllSelectPacksText")
        mnuAllCategories.MenuDisplayText = Common.GetString("AllCategoriesText")
        mnuAllPacks.MenuDisplayText = Common.GetString("AllPacksText")
    End Sub

    ''' <summary>
    ''' Hands a clone of Common.AllPacks to a BackgroundWorker. No completion handler is attached,
    ''' since worker_DoWork stores its result straight into _allCategoriesPack under the lock. A
    ''' failure starting the worker is only logged, leaving the field for the menu click to build.
    ''' </summary>
    Private Sub CreateAllCategoriesThumbnails()
        _proc = CLASSNAME & ".CreateAllCategoriesThumbnails"
        Try
            _worker = New BackgroundWorker
            AddHandler _worker.DoWork, AddressOf worker_DoWork
            ' Cloned as the merge summary requires, since CreateAllCategories appends into the
            ' categories it keeps.
            Dim list As PackList = DirectCast(Common.AllPacks.Clone, PackList)
            _worker.RunWorkerAsync(list)
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    Private Sub worker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        _proc = CLASSNAME & ".worker_DoWork"
        Try
            ' This runs on the worker thread. Until it finishes, _allCategoriesPack is Nothing,
            ' and the All Categories menu builds this field itself if it is still Nothing.
            SyncLock _allCategoriesLock
                ' If a click already built the pack under the lock, this worker does nothing.
                If _allCategoriesPack Is Nothing Then _allCategoriesPack = CreateAllCategories(e.Argument)
            End SyncLock
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' Makes one VistaButton per category in pack order, tagged with its Category so
    ''' categoryThumbnail_Click and thumbnail_MouseHover can read it back. A missing or unreadable
    ''' image is logged and the button is still added without one; any other failure returns the
    ''' buttons made so far.
    ''' </summary>
    Private Function CreateThumbnailsForCategories(packItem As Pack) As ArrayList
        Dim returnVal As New ArrayList
        _proc = CLASSNAME & ".CreateThumbnailsForCategories"
        Try
            For Each _category As Category In packItem.Categories
                Dim _button As VistaButton = Common.CreateButton()
                Try
                    _button.Image = Image.FromFile(_category.Codebase)
                Catch ex As Exception
                    Common.LogException(ex, _proc)
                End Try
                _button.Text = _category.Name
                _button.Tag = _category
                AddHandler _button.Click, AddressOf categoryThumbnail_Click
                AddHandler _button.MouseHover, AddressOf thumbnail_MouseHover
                ' GotFocus shares the hover handler so keyboard focus gets the same info display
                ' and outline as the mouse.
                AddHandler _button.GotFocus, AddressOf thumbnail_MouseHover
                returnVal.Add(_button)
            Next
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return returnVal
    End Function

    ''' <summary>
    ''' Shows packs as VistaButtons tagged with their Pack, then fills the info area with the first
    ''' pack. An empty list raises neither event, so the previous display stays.
    ''' </summary>
    Private Sub ShowPacks(packs As PackList)
        _proc = CLASSNAME & ".ShowPacks"
        Dim thumbnailControlList As New ArrayList
        Try
            If packs.Count <> 0 Then
                For Each _pack As Pack In packs
                    Dim _button As VistaButton = Common.CreateButton()
                    Try
                        _button.Image = Image.FromFile(_pack.Codebase)
                    Catch ex As Exception
                        Common.LogException(ex, _proc)
                    End Try
                    _button.Text = _pack.Name
                    _button.Tag = _pack
                    AddHandler _button.Click, AddressOf packThumbnail_Click
                    AddHandler _button.MouseHover, AddressOf thumbnail_MouseHover
                    AddHandler _button.GotFocus, AddressOf thumbnail_MouseHover
                    thumbnailControlList.Add(_button)
                Next
                RaiseEvent Display(Me, thumbnailControlList)
                RaiseEvent ShowInfo(Me, New String() {packs(0).Name, packs(0).Description})
            End If
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' Merges categories across packs by name, keeping pack order. The first category met with a
    ''' name is kept, and interactivities from later same-named categories are appended unless
    ''' already contained, so callers pass a clone of their packs. Pack A "Games" [x, y] plus pack B
    ''' "Games" [y, z] gives one "Games" [x, y, z]. On an exception the new Pack is returned without
    ''' Categories assigned.
    ''' </summary>
    Private Function CreateAllCategories(packs As PackList) As Pack
        _proc = CLASSNAME & ".ShowCategories"
        Dim packItem As Pack = Nothing
        Try
            packItem = New Pack
            Dim catList As New CategoryList
            For Each pckitem As Pack In packs
                For Each cat As Category In pckitem.Categories
                    If catList.IsCategoryPresent(cat.Name) Then
                        Dim catItem As Category = catList.GetCategory(cat.Name)
                        For Each interact As Interactivity In cat.Interactivities
                            If Not catItem.Interactivities.Contains(interact) Then catItem.Interactivities.Add(interact)
                        Next
                    Else
                        catList.Add(cat)
                    End If
                Next
            Next
            packItem.Categories = catList
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return packItem
    End Function

    ''' <summary>
    ''' Loads the thumbnail type by reflection and makes one thumbnail per interactivity of every
    ''' category of every pack in Common.AllPacks, with no merging, then shows the first
    ''' interactivity of the first category of the first pack in the info area.
    ''' </summary>
    Private Sub ShowAllInteractionModels()
        _proc = CLASSNAME & ".ShowAllInteractionModels"
        Dim thumbnailControlList As New ArrayList
        Try
            ' The parent of ApplicationInstallPath is used, e.g. C:\App\Bin gives C:\App and then
            ' C:\App/Select/Thumbnails/FenroRex.dll. For a root path GetDirectoryName returns
            ' Nothing, so the next line falls back to the install path itself.
            Dim thumbPath As String = Path.GetDirectoryName(Common.LicObject.INIManager.ApplicationInstallPath)
            thumbPath = IIf(thumbPath Is Nothing, Common.LicObject.INIManager.ApplicationInstallPath, thumbPath)
            Dim filePath As String = thumbPath & "/Select/Thumbnails/FenroRex.dll"
            Dim assemblyInfo As Assembly = [Assembly].LoadFrom(filePath)
            ' The type is looked up as the assembly's simple name plus .IntThumbNail and must have
            ' a constructor taking one Interactivity; if either lookup yields Nothing, the next
            ' member access throws into the catch and no Display is raised.
            Dim returntype As Type = assemblyInfo.GetType(assemblyInfo.GetName().Name & ".IntThumbNail")
            Dim types(0) As Type
            types(0) = GetType(Interactivity)
            Dim constructor As ConstructorInfo = returntype.GetConstructor(types)
            Dim args(0) As Object

            For Each pckitem As Pack In Common.AllPacks
                For Each cat As Category In pckitem.Categories
                    For Each thumbnailInteraction As Interactivity In cat.Interactivities
                        args(0) = thumbnailInteraction
                        ' Invoke returns Object; the assignment relies on the loaded type deriving
                        ' from ThumbnailBase.
                        Dim sb As ThumbnailBase = constructor.Invoke(args)
                        sb.Tag = thumbnailInteraction
                        sb.TabStop = True
                        ' InteractivityClicked selects the item and closes the form;
                        ' IntercativityRightClicked opens the context menu.
                        AddHandler sb.InteractivityClicked, AddressOf interactivityThumbnail_Click
                        AddHandler sb.IntercativityRightClicked, AddressOf interactivityThumbnail_RightClick
                        AddHandler sb.MouseHover, AddressOf thumbnail_MouseHover
                        AddHandler sb.GotFocus, AddressOf thumbnail_MouseHover
                        thumbnailControlList.Add(sb)
                    Next
                Next
            Next

            RaiseEvent Display(Me, thumbnailControlList)
                RaiseEvent ShowInfo(Me, New String() {Common.AllPacks.Item(0).Categories(0).Interactivities(0).Name, _
                                                      Common.AllPacks.Item(0).Categories(0).Interactivities(0).Description})
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' Breadcrumb link sized 140x18 with AutoSize off, so AutoEllipsis trims long names. Its Tag
    ''' keeps the control that opened the page, which Link_Click uses to navigate back.
    ''' </summary>
    Private Function CreateLink(controlText As String, controlTag As Control) As LinkLabel
        _proc = CLASSNAME & ".CreateLink"
        Dim returnValue As New LinkLabel
        Try
            returnValue = New LinkLabel
            returnValue.AutoSize = False
            returnValue.Size = New Size(140, 18)
            returnValue.AutoEllipsis = True
            returnValue.Text = controlText
            returnValue.Tag = controlTag
            AddHandler returnValue.Click, AddressOf Link_Click
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Makes an unchecked checkbox at (465, 3), 154x18, tagged with the control that opened the
    ''' pack; toggling it switches the pack view through CheckBox_CheckedChanged. Each call makes a
    ''' new checkbox, so the host gets a fresh one with every pack view.
    ''' </summary>
    Private Function CreateCheckbox(controlTag As Control) As CheckBox
        _proc = CLASSNAME & ".CreateCheckbox"
        Dim returnValue As New CheckBox
        Try
            returnValue = New CheckBox
            returnValue.AutoSize = False
            returnValue.Size = New Size(18 + 136, 18)
            returnValue.Location = New Point(117 + 348, 3)
            returnValue.Checked = False
            returnValue.BackColor = Color.Transparent
            returnValue.ForeColor = Color.White
            returnValue.Font = New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)
            returnValue.Text = Common.GetString("CheckboxName")
            returnValue.Tag = controlTag
            AddHandler returnValue.CheckedChanged, AddressOf CheckBox_CheckedChanged
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return returnValue
    End Function

#Region " Event Handlers "

    ''' <summary>
    ''' Switches on the Name of the MenuItem stored in the clicked menu control's Tag. Each branch
    ''' raises Display and ShowInfo for its view and builds a description from a resource string
    ''' with &lt;AppName&gt; replaced. Then the breadcrumb restarts with one link to this menu
    ''' control and CurrentPage becomes the item's Name, which Link_Click compares to skip
    ''' reloading. An unmatched name leaves the description empty but still resets navigation.
    ''' </summary>
    Private Sub menuControl_Click(sender As Object, e As EventArgs)
        _proc = CLASSNAME & ".menuControl_Click"
        Dim mainDescription As String = String.Empty
        Try
            Dim menuItem As RaptivityObjects.MenuItem = sender.Tag
            Common.CurrentParent = menuItem.Name
            Select Case menuItem.Name
                Case "AllPacks"
                    ShowPacks(Common.AllPacks)
                    mainDescription = Common.GetString("AllPacksMainDescription")
                    mainDescription = mainDescription.Replace("<AppName>", Common.LicObject.INIManager.ApplicationName)
                    ' blnSearchedInteractivities is False for the pack and category views and True
                    ' for the two views that list interactivities directly.
                    Common.blnSearchedInteractivities = False
                Case "AllCategories"
                    ' Builds the merged pack here if the worker has not yet stored it; the lock
                    ' makes this wait for a running worker rather than merge twice.
                    SyncLock _allCategoriesLock
                        If _allCategoriesPack Is Nothing Then _allCategoriesPack = CreateAllCategories(DirectCast(Common.AllPacks.Clone, PackList))
                    End SyncLock
                    Dim thumbnailControlList As ArrayList = CreateThumbnailsForCategories(_allCategoriesPack)
                    mainDescription = Common.GetString("AllCategoriesMainDescription")
                    mainDescription = mainDescription.Replace("<AppName>", Common.LicObject.INIManager.ApplicationName)
                    RaiseEvent Display(Me, thumbnailControlList)
                    RaiseEvent ShowInfo(Me, New String() {_allCategoriesPack.Categories(0).Name, _allCategoriesPack.Categories(0).Description})
                    Common.blnSearchedInteractivities = False
                Case "AllSelectPacks"
                    ' Select packs are loaded lazily on the first select menu click.
                    If Common.SelectPacks Is Nothing Then _dataFiller.LoadAllSelectPacks()
                    ' With no select packs installed the handler exits before Selected,
                    ' CurrentPage and the navigation events, so the previous page stays current.
                    If Common.SelectPacks.Count = 0 Then
                        MessageBox.Show(Common.GetString("NoSelectPackInstalledError"))
                        Exit Sub
                    End If
                    ShowPacks(Common.SelectPacks)
                    ' The wording depends on whether EssentialPackName contains "Visual", compared
                    ' case-sensitively.
                    If Common.LicObject.INIManager.EssentialPackName.Contains("Visual") Then
                        mainDescription = Common.GetString("AllSelectPacksVisualMainDescription")
                    Else
                        mainDescription = Common.GetString("AllSelectPacksMainDescription")
                    End If
                    mainDescription = mainDescription.Replace("<AppName>", Common.LicObject.INIManager.ApplicationName)
                    Common.blnSearchedInteractivities = False
                Case "AllSelectCategories"
                    If Common.SelectPacks Is Nothing Then _dataFiller.LoadAllSelectPacks()
                    mainDescription = Common.GetString("AllSelectCategoriesMainDescription")
                    mainDescription = mainDescription.Replace("<AppName>", Common.LicObject.INIManager.ApplicationName)
                    ' Unlike All Categories this merge is not cached; it is redone from a fresh
                    ' clone on each click.
                    Dim selectCategoriesPack As Pack = CreateAllCategories(DirectCast(Common.SelectPacks.Clone, PackList))
                    Dim thumbnailControlList As ArrayList = CreateThumbnailsForCategories(selectCategoriesPack)
                    RaiseEvent Display(Me, thumbnailControlList)
                    ' Shows the first category of the first select pack, which the merge also
                    ' keeps as its first category by name.
                    RaiseEvent ShowInfo(Me, New String() {Common.SelectPacks.Item(0).Categories.Item(0).Name, _
                                                          Common.SelectPacks.Item(0).Categories.Item(0).Description})
                    Common.blnSearchedInteractivities = False
                Case "AllInteractionModels"
                    mainDescription = Common.GetString("AllInteractionModelsMainDescription")
                    mainDescription = mainDescription.Replace("<AppName>", Common.LicObject.INIManager.ApplicationName)
                    ShowAllInteractionModels()
                    Common.blnSearchedInteractivities = True
                Case "SearchedInteractivities"
                    Dim arrList As Object = ShowSearchedInteractivities(Common.SearchedInteractivities)
                    ' Display is raised here with the menu control as sender, not Me.
                    RaiseEvent Display(sender, arrList)
                    ' ShowInfo is skipped for an empty search, as there is no first result to
                    ' show.
                    If Common.SearchedInteractivities.Count > 0 Then
                        RaiseEvent ShowInfo(Me, New String() {Common.SearchedInteractivities.Item(0).Name, _
                                                        Common.SearchedInteractivities.Item(0).Description})
                    End If
                    Common.blnSearchedInteractivities = True
            End Select
            RaiseEvent Selected(Me, sender)
            ' A new list drops every deeper breadcrumb; a menu is always the root link.
            _linkCollection = New List(Of LinkLabel)
            _linkCollection.Add(CreateLink(menuItem.Text, sender))
            Common.CurrentPage = menuItem.Name

            RaiseEvent ShowMainDescription(Me, mainDescription)
            RaiseEvent UpdateNaviagation(Me, _linkCollection)
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' Navigates back to the page a breadcrumb link stands for. A link tagged with a pack
    ''' VistaButton reopens that pack unless it is already current and cuts every link after it; a
    ''' link tagged with a RaptivityMenu replays that menu click, which rebuilds the whole
    ''' breadcrumb. Category links fall into the empty branch and do nothing.
    ''' </summary>
    Private Sub Link_Click(sender As Object, e As EventArgs)
        _proc = CLASSNAME & ".Link_Click"
        Try
            If TypeOf sender.Tag Is RaptivityButton.VistaButton Then
                Dim PreviousPage As String = Common.CurrentPage
                If sender.Tag.Tag.Name <> Common.CurrentPage Then
                    If TypeOf sender.Tag.Tag Is Pack Then
                        packThumbnail_Click(sender.Tag, Nothing)
                        ' Example: links [All Packs, Pack A, Games] with Pack A clicked gives
                        ' index 1, and RemoveRange(2, 3 - 2) leaves [All Packs, Pack A];
                        ' packThumbnail_Click found Pack A's link by name and added none.
                        Dim currentLinkIndex As Integer = _linkCollection.IndexOf(sender)
                        _linkCollection.RemoveRange(currentLinkIndex + 1, _linkCollection.Count - (currentLinkIndex + 1))
                        RaiseEvent UpdateNaviagation(Me, _linkCollection)
                        ' This checkbox is tagged with the link; packThumbnail_Click has already
                        ' raised one tagged with the pack button.
                        RaiseEvent DisplayChkbox(Me, CreateCheckbox(sender))
                    ElseIf TypeOf sender.Tag.Tag Is Category Then
                    End If
                End If
            ElseIf TypeOf sender.Tag Is RaptivityMenu Then
                ' sender.Tag.Tag is the MenuItem, whose Name menuControl_Click stored as
                ' CurrentPage.
                If sender.Tag.Tag.Name <> Common.CurrentPage Then
                    menuControl_Click(sender.Tag, Nothing)
                End If
            End If
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' Checked shows every interactivity of globalPackItem as one flat thumbnail list. Unchecked
    ''' goes back to the pack's category buttons, adds the pack's breadcrumb if no link with its
    ''' name exists, and hands the host a new unchecked checkbox. The wait cursor is reset in
    ''' Finally whichever way the handler exits.
    ''' </summary>
    Private Sub CheckBox_CheckedChanged(sender As Object, e As EventArgs)
        _proc = CLASSNAME & ".CheckBox_CheckedChanged"
        Try
            Cursor.Current = Cursors.WaitCursor
            If sender.CheckState = CheckState.Checked Then
                Dim thumbnailControlList As New ArrayList
                Dim thumbPath As String = Path.GetDirectoryName(Common.LicObject.INIManager.ApplicationInstallPath)
                thumbPath = IIf(thumbPath Is Nothing, Common.LicObject.INIManager.ApplicationInstallPath, thumbPath)
                Dim filePath As String = thumbPath & "/Select/Thumbnails/FenroRex.dll"
                Dim assemblyInfo As Assembly = [Assembly].LoadFrom(filePath)
                Dim returntype As Type = assemblyInfo.GetType(assemblyInfo.GetName().Name & ".IntThumbNail")
                Dim types(0) As Type
                types(0) = GetType(Interactivity)
                Dim constructor As ConstructorInfo = returntype.GetConstructor(types)
                Dim args(0) As Object

                ' Categories are walked in order with no de-duplication, so an interactivity
                ' listed in two categories gets two thumbnails.
                For Each cat As Category In globalPackItem.Categories
                    For Each thumbnailInteraction As Interactivity In cat.Interactivities
                        args(0) = thumbnailInteraction
                        Dim sb As ThumbnailBase = constructor.Invoke(args)
                    sb.Tag = thumbnailInteraction
                    sb.TabStop = True
                    AddHandler sb.InteractivityClicked, AddressOf interactivityThumbnail_Click
                    AddHandler sb.IntercativityRightClicked, AddressOf interactivityThumbnail_RightClick
                    AddHandler sb.MouseHover, AddressOf thumbnail_MouseHover
                    AddHandler sb.GotFocus, AddressOf thumbnail_MouseHover
                    thumbnailControlList.Add(sb)
                    Next
                Next
                RaiseEvent Display(Me, thumbnailControlList)
                    RaiseEvent ShowInfo(Me, New String() {globalPackItem.Categories(0).Interactivities(0).Name, _
                                                           globalPackItem.Categories(0).Interactivities(0).Description})
            Else
                ' due marks that a link with the pack's name is already in the breadcrumb.
                Dim due As Boolean = False
                Dim thumbnailControlList As ArrayList = CreateThumbnailsForCategories(globalPackItem)
                For Each linklbl As LinkLabel In _linkCollection
                    If linklbl.Text = globalPackItem.Name Then
                        due = True
                        Exit For
                    End If
                Next
                If Not due Then
                    ' This link's Tag is the checkbox, neither a VistaButton nor a RaptivityMenu,
                    ' so Link_Click takes no action on it.
                    _linkCollection.Add(CreateLink(globalPackItem.Name, sender))
                End If
                Common.CurrentPage = globalPackItem.Name
                RaiseEvent Display(Me, thumbnailControlList)
                RaiseEvent ShowInfo(Me, New String() {globalPackItem.Categories(0).Name, _
                                                        globalPackItem.Categories(0).Description})
                RaiseEvent ShowMainDescription(Me, globalPackItem.Description)
                RaiseEvent UpdateNaviagation(Me, _linkCollection)
                RaiseEvent DisplayChkbox(Me, CreateCheckbox(sender))
            End If
        Catch ex As Exception
            Common.LogException(ex, _proc)
        Finally
            Cursor.Current = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Shows a hovered or focused thumbnail's details and, for interactivity thumbnails, outlines
    ''' it in maroon. The Tag is read late-bound for name, Description, PackName and CategoryName; a
    ''' Tag lacking one of them throws into the catch, so no ShowInfo is raised.
    ''' </summary>
    Private Sub thumbnail_MouseHover(sender As Object, e As EventArgs)
        _proc = CLASSNAME & ".thumbnail_MouseHover"
        Try
            Dim control As Control = sender
            control.Cursor = Cursors.Hand
            Dim navtext(3) As String
            navtext(0) = sender.Tag.name
            navtext(1) = sender.Tag.Description
            navtext(2) = sender.Tag.PackName
            navtext(3) = sender.Tag.CategoryName
            If TypeOf sender Is ThumbnailBase Then
                Dim thumb As UserControl = CType(sender, UserControl)
                ' Invalidating the previous thumbnail repaints it without the outline; the same
                ' thumbnail is not invalidated, so its outline is simply drawn again.
                If Not prevThumbnail Is Nothing Then
                    If Not prevThumbnail.Equals(thumb) Then
                        prevThumbnail.Invalidate()
                    End If
                End If
                ' Drawn with CreateGraphics outside Paint, so the outline disappears on the
                ' thumbnail's next repaint. Width - 1 keeps the right edge inside the client area,
                ' since DrawRectangle covers Width + 1 pixels; Height - 2 also lifts the bottom
                ' edge by one pixel.
                Using graphic As Graphics = thumb.CreateGraphics()
                Dim pen As Pen = Pens.Maroon
                graphic.DrawRectangle(pen, New Rectangle(thumb.ClientRectangle.Left, _
                thumb.ClientRectangle.Top, thumb.ClientRectangle.Width - 1, thumb.ClientRectangle.Height - 2))
                End Using
                prevThumbnail = thumb
            End If

            RaiseEvent ShowInfo(Me, navtext)
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a pack: remembers it in globalPackItem for the checkbox, shows its categories, and
    ''' adds a breadcrumb tagged with the clicked button unless one with the pack's name exists, so
    ''' returning through Link_Click adds no duplicate. CurrentPage becomes the pack name.
    ''' </summary>
    Private Sub packThumbnail_Click(sender As Object, e As EventArgs)
        _proc = CLASSNAME & ".packThumbnail_Click"
        Try
            Dim due As Boolean = False
            Dim selectedPack As Pack = sender.Tag
            globalPackItem = selectedPack
            Dim thumbnailControlList As ArrayList = CreateThumbnailsForCategories(selectedPack)
            For Each linklbl As LinkLabel In _linkCollection
                If linklbl.Text = selectedPack.Name Then
                    due = True
                    Exit For
                End If
            Next
            If Not due Then
                _linkCollection.Add(CreateLink(selectedPack.Name, sender))
            End If
            Common.CurrentPage = selectedPack.Name
            RaiseEvent Display(Me, thumbnailControlList)
            RaiseEvent ShowInfo(Me, New String() {selectedPack.Categories(0).Name, _
                                                    selectedPack.Categories(0).Description})
            RaiseEvent ShowMainDescription(Me, selectedPack.Description)
            RaiseEvent UpdateNaviagation(Me, _linkCollection)
            RaiseEvent DisplayChkbox(Me, CreateCheckbox(sender))
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a category: appends a breadcrumb for it without checking for an existing one, sets
    ''' CurrentPage to its name, and shows one reflected thumbnail per interactivity, with the first
    ''' in the info area and the category's description as main text.
    ''' </summary>
    Private Sub categoryThumbnail_Click(sender As Object, e As EventArgs)
        _proc = CLASSNAME & ".categoryThumbnail_Click"
        Dim selectedCategory As Category = CType(sender, Control).Tag
        Dim thumbnailControlList As New ArrayList
        Try
            _linkCollection.Add(CreateLink(selectedCategory.Name, sender))
            Common.CurrentPage = selectedCategory.Name
            Dim thumbPath As String = Path.GetDirectoryName(Common.LicObject.INIManager.ApplicationInstallPath)
            thumbPath = IIf(thumbPath Is Nothing, Common.LicObject.INIManager.ApplicationInstallPath, thumbPath)
            Dim filePath As String = thumbPath & "/Select/Thumbnails/FenroRex.dll"
            Dim assemblyInfo As Assembly = [Assembly].LoadFrom(filePath)
            Dim returntype As Type = assemblyInfo.GetType(assemblyInfo.GetName().Name & ".IntThumbNail")
            Dim types(0) As Type
            types(0) = GetType(Interactivity)
            Dim constructor As ConstructorInfo = returntype.GetConstructor(types)
            Dim args(0) As Object
            For Each testInteraction As Interactivity In selectedCategory.Interactivities
                args(0) = testInteraction
                Dim sb As ThumbnailBase = constructor.Invoke(args)
                sb.Tag = testInteraction
                sb.TabStop = True
                AddHandler sb.InteractivityClicked, AddressOf interactivityThumbnail_Click
                AddHandler sb.IntercativityRightClicked, AddressOf interactivityThumbnail_RightClick
                AddHandler sb.MouseHover, AddressOf thumbnail_MouseHover
                AddHandler sb.GotFocus, AddressOf thumbnail_MouseHover
                thumbnailControlList.Add(sb)
            Next
            RaiseEvent Display(Me, thumbnailControlList)
            RaiseEvent ShowInfo(Me, New String() {selectedCategory.Interactivities(0).Name, selectedCategory.Interactivities(0).Description})
            RaiseEvent ShowMainDescription(Me, selectedCategory.Description)
            RaiseEvent UpdateNaviagation(Me, _linkCollection)
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' A successful selection sets Common.SelectedInteractivity and closes the form that owns the
    ''' thumbnail; every other path leaves the selection Nothing. Preview-only items and power-pack
    ''' items listed in NonActivatedPacks only show a message. The insert count is updated only when
    ''' the app name is "raptivity", compared case-insensitively.
    ''' </summary>
    Private Sub interactivityThumbnail_Click(sender As Object, e As EventArgs)
        _proc = CLASSNAME & ".interactivityThumbnail_Click"
        Dim PackName As String
        Dim message As String
        Try
            PackName = sender.tag.PackName
            ' Cleared first so a refused click does not leave an earlier selection behind.
            Common.SelectedInteractivity = Nothing
            If sender.tag.IsPreviewOnly = True Then
                MessageBox.Show(Common.GetString("AvailabilityMessage") + " " + sender.tag.PackName, Common.GetAppName(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' The pack name is lowercased before comparing, so the resource string has to be
            ' lowercase to match; NonActivatedPacks is then searched with the original casing.
            If PackName.ToString().ToLower().Equals(Common.GetString("powerpackname")) Then
                If (Common.LicObject.NonActivatedPacks.Contains(PackName)) Then
                    message = PackName + " " + Common.GetString("powerpackActivate") + PackName + "."
                    MessageBox.Show(message, Common.GetAppName(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    If (Common.GetAppName().ToLower().Equals("raptivity")) Then
                        Common.LicObject.UpdateInteractivityInsertCount(PackName)
                    End If
                    Common.SelectedInteractivity = sender.tag
                    ' Closing the thumbnail's form ends the choice, with the item left in
                    ' Common.SelectedInteractivity.
                    sender.FindForm.Close()
                End If
            Else
                If (Common.GetAppName().ToLower().Equals("raptivity")) Then
                    Common.LicObject.UpdateInteractivityInsertCount(PackName)
                End If
                Common.SelectedInteractivity = sender.tag
                sender.FindForm.Close()
            End If

        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new context menu for an interactivity thumbnail. When sender is a LinkLabel its Tag
    ''' is the thumbnail and Y is shifted by the label's Top. The menu's Tag holds the thumbnail,
    ''' which each item's handler reaches as sender.Owner.Tag.
    ''' </summary>
    Private Sub interactivityThumbnail_RightClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        _proc = CLASSNAME & ".interactivityThumbnail_RightClick"
        Try
            Dim thColtrol As ThumbnailBase
            Dim pointD As Point
            If TypeOf sender Is LinkLabel Then
                thColtrol = sender.Tag
                pointD = New Point(e.X, e.Y + sender.Top)
            Else
                thColtrol = sender
                pointD = e.Location
            End If

            ' The previous menu and the item images taken from My.Resources are disposed before a
            ' new one replaces it, so repeated right-clicks do not pile up menus.
            If _contextMenu IsNot Nothing Then
                For Each menuEntry As ToolStripItem In _contextMenu.Items
                    If menuEntry.Image IsNot Nothing Then menuEntry.Image.Dispose()
                Next
                _contextMenu.Dispose()
            End If
            Dim c As New ContextMenuStrip
            _contextMenu = c
            c.Tag = thColtrol

            c.Items.Add(Common.GetString("AddToMyFavoritesText"), My.Resources.mnuAddToMyFavorites, AddressOf AddToMyFavorites_Click)
            c.Items.Add(Common.GetString("InsertText"), My.Resources.mnuInsert, AddressOf Insert_Click)
            c.Items.Add(Common.GetString("PreviewText"), My.Resources.mnuPreview, AddressOf Preview_Click)
            c.Items.Add(Common.GetString("InteractionSample"), My.Resources.mnuInteractionSample, AddressOf ViewWebSiteSample_Click)
            c.Items.Add(Common.GetString("InformationandChecklistText"), My.Resources.mnuAssetsInformation, AddressOf AssetInfo_Click)
            c.Show(thColtrol, pointD)
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' sender is the ToolStripItem; its Owner is the context menu, whose Tag is the thumbnail,
    ''' whose Tag is the Interactivity.
    ''' </summary>
    Private Sub AddToMyFavorites_Click(sender As Object, e As EventArgs)
        _proc = CLASSNAME & ".AddToMyFavorites_Click"
        Try
            AddToMyFavorites(sender.Owner.Tag.Tag)
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' Adds an interactivity to the all-users favorites XML under the first Catagory element,
    ''' unless an Interaction with the same swf file name exists anywhere under Catagories.
    ''' Preview-only items are refused with a message; if the document has no Catagories/Catagory
    ''' node nothing is written and no message shows. On success the file is saved, Modified is
    ''' raised with "MyFavorites" and a confirmation appears.
    ''' </summary>
    Public Sub AddToMyFavorites(interactivityItem As Interactivity)
        _proc = CLASSNAME & ".AddToMyFavorites"
        Dim ret As XmlNode
        Dim due As Boolean = False
        Try
            If interactivityItem.IsPreviewOnly = True Then
                MessageBox.Show(Common.GetString("AvailabilityMessage") + " " + interactivityItem.PackName, Common.GetAppName())
                Exit Sub
            End If
            _xmlDoc = New XmlDocument
            ' With no resolver, external DTDs and entities referenced by the favorites file are
            ' not fetched.
            _xmlDoc.XmlResolver = Nothing
            _xmlDoc.Load(Common.AllUsersMyFavoritesXmlPath)
            If Not (_xmlDoc Is Nothing) Then
                Dim root As XmlNode = _xmlDoc.SelectSingleNode("//Catagories/Catagory")
                If Not (root Is Nothing) Then
                    ' Duplicates are found by swf file name alone, so two items sharing a file
                    ' name in different folders count as the same favorite.
                    Dim matchNode As XmlNode = _xmlDoc.SelectSingleNode("//Catagories//Catagory//Interaction[@swf='" + Path.GetFileName(interactivityItem.Codebase) + "']")
                    If (matchNode Is Nothing) Then
                        ret = _xmlDoc.CreateNode(XmlNodeType.Element, "Interaction", "")
                        AddAttribute(ret, "name", interactivityItem.Name)
                        AddAttribute(ret, "xmlFile", Path.GetFileName(interactivityItem.IDXFilePath))
                        AddAttribute(ret, "swf", Path.GetFileName(interactivityItem.Codebase))
                        AddAttribute(ret, "description", interactivityItem.Description)
                        ' path is empty for the IT Pack and any pack whose name contains
                        ' "essential"; otherwise it is the Codebase folder's parent, e.g.
                        ' C:\Packs\A\swf\item.swf gives C:\Packs\A. Or evaluates both sides, so
                        ' PackName must not be Nothing.
                        Dim codeBase As String = IIf(interactivityItem.PackName = "IT Pack" Or interactivityItem.PackName.ToLower.Contains("essential"), "", Path.GetDirectoryName(Path.GetDirectoryName(interactivityItem.Codebase)))
                        AddAttribute(ret, "path", codeBase)
                        ' Width, Height and the flags are converted to String for the ByVal String
                        ' parameter, e.g. a Boolean becomes "True".
                        AddAttribute(ret, "width", interactivityItem.Width)
                        AddAttribute(ret, "height", interactivityItem.Height)
                        AddAttribute(ret, "pack", interactivityItem.PackName)
                        AddAttribute(ret, "FlexiIM", interactivityItem.IsFlexibilityEnabled)
                        AddAttribute(ret, "FlexibilityInformation", interactivityItem.FlexibilityInformation)
                        AddAttribute(ret, "SoundEnabled", interactivityItem.IsSoundEnabled)
                        AddAttribute(ret, "SoundInformation", interactivityItem.SoundInformation)
                        AddAttribute(ret, "Is508", interactivityItem.Is508Compliant)
                        AddAttribute(ret, "Is508Information", interactivityItem.Standard508Information)
                        AddAttribute(ret, "IsSnapEnabled", interactivityItem.IsSnapEnabled)
                        AddAttribute(ret, "SnapInformation", interactivityItem.SnapInformation)
                        AddAttribute(ret, "IsXMLImportExportEnabled", interactivityItem.IsXMLImportExportEnabled)
                        AddAttribute(ret, "XMLImportExportInformation", interactivityItem.XMLImportExportInformation)
                        'This code has been added for showing the html5 information in favorites
                        Try
                            AddAttribute(ret, "IsHTML5Enabled", interactivityItem.IsHTML5Enabled)
                            AddAttribute(ret, "HTML5Information", interactivityItem.HTML5Information)
                        Catch ex As Exception
                        End Try

                        root.AppendChild(ret)
                        _xmlDoc.Save(Common.AllUsersMyFavoritesXmlPath)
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
    ''' Creates the attribute from _xmlDoc, the document the node belongs to, and SetNamedItem
    ''' replaces an attribute of the same name rather than adding a second. Errors are logged, so a
    ''' failed attribute is just missing from the node.
    ''' </summary>
    Private Sub AddAttribute(xNode As XmlNode, attributeName As String, attributeValue As String)
        _proc = CLASSNAME & ".AddAttribute"
        Try
            Dim att As XmlNode = _xmlDoc.CreateNode(XmlNodeType.Attribute, attributeName, "")
            att.Value = attributeValue
            xNode.Attributes.SetNamedItem(att)
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    ''' <summary>
    ''' Returns one reflected thumbnail per search result without raising any event;
    ''' menuControl_Click raises Display with the list. An error partway returns the thumbnails made
    ''' so far.
    ''' </summary>
    Private Function ShowSearchedInteractivities(interactivities As InteractivityList) As ArrayList
        _proc = CLASSNAME & ".ShowSearchedInteractivities"
        Dim thumbnailControlList As New ArrayList
        Try
            Dim thumbPath As String = Path.GetDirectoryName(Common.LicObject.INIManager.ApplicationInstallPath)
            thumbPath = IIf(thumbPath Is Nothing, Common.LicObject.INIManager.ApplicationInstallPath, thumbPath)
            Dim filePath As String = thumbPath & "/Select/Thumbnails/FenroRex.dll"
            Dim assemblyInfo As Assembly = [Assembly].LoadFrom(filePath)
            Dim returntype As Type = assemblyInfo.GetType(assemblyInfo.GetName().Name & ".IntThumbNail")
            Dim types(0) As Type
            types(0) = GetType(Interactivity)
            Dim constructor As ConstructorInfo = returntype.GetConstructor(types)
            Dim args(0) As Object
            For Each searchedInteraction As Interactivity In interactivities
                args(0) = searchedInteraction
                Dim sb As ThumbnailBase = constructor.Invoke(args)
                sb.Tag = searchedInteraction
                sb.TabStop = True
                AddHandler sb.InteractivityClicked, AddressOf interactivityThumbnail_Click
                AddHandler sb.IntercativityRightClicked, AddressOf interactivityThumbnail_RightClick
                AddHandler sb.MouseHover, AddressOf thumbnail_MouseHover
                AddHandler sb.GotFocus, AddressOf thumbnail_MouseHover
                thumbnailControlList.Add(sb)
            Next
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return thumbnailControlList
    End Function

    ''' <summary>
    ''' Insert acts exactly like a left click on the thumbnail the menu was opened for.
    ''' </summary>
    Private Sub Insert_Click(sender As Object, e As EventArgs)
        Dim thumbControl = sender.Owner.Tag
        interactivityThumbnail_Click(thumbControl, e)
    End Sub

    Private Sub Preview_Click(sender As Object, e As EventArgs)
        Dim thumbControl = sender.Owner.Tag
        ' ShowPreview is raised with the thumbnail as sender, so the host reads the item from it.
        RaiseEvent ShowPreview(thumbControl, e)
    End Sub

    Private Sub ViewWebSiteSample_Click(sender As Object, e As EventArgs)
        Dim thumbControl = sender.Owner.Tag
        ' thumbControl.Tag.Name is the interactivity's name.
        SampleViewOnRaptivitySite(thumbControl.Tag.Name)
    End Sub

    ''' <summary>
    ''' Turns an interaction name into a lowercase hyphenated slug and opens the samples web page
    ''' for it through Process.Start. The order matters: ", " and " - " are replaced before single
    ''' commas and spaces, so "Drag, Drop - Quiz" becomes "Drag-Drop-Quiz" and then
    ''' "drag-drop-quiz", not "Drag--Drop---Quiz".
    ''' </summary>
    Private Sub SampleViewOnRaptivitySite(interactionName As String)
        _proc = CLASSNAME & ".SampleViewOnRaptivitySite"
        Try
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
            ' Checked after the replacements and before lowercasing, so only that exact casing
            ' maps to the fixed slug.
            If (interactionName.Equals("Info-Peel-Banner")) Then
                interactionName = "memory-aid-peeler"
            End If
            Process.Start("http://www.samples.example/elearning-interactivity-samples/" + interactionName.ToLower)
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
    End Sub

    Private Sub AssetInfo_Click(sender As Object, e As EventArgs)
        ' ShowAssetInfo is raised with the ToolStripItem as sender; its Owner.Tag is the
        ' thumbnail.
        RaiseEvent ShowAssetInfo(sender, e)
    End Sub

    ''' <summary>
    ''' Builds one RaptivityMenu per MenuItem, keeping the MenuItem in Tag since menuControl_Click
    ''' switches on its Name, and appends a hidden SearchedInteractivities entry. The whole
    ''' _menuControlList is returned, including controls from earlier calls.
    ''' </summary>
    Public Function CreateMenuItems(menuItems As MenuItemList) As ArrayList
        _proc = CLASSNAME & ".CreateMenuItems"
        Try
            For Each _menuitem As RaptivityObjects.MenuItem In menuItems
                Dim menuControl As New RaptivityMenu
                ' The control name is the display text without spaces; menuControl_Click switches
                ' on the MenuItem's Name, not on this.
                menuControl.Name = _menuitem.Text.Replace(" ", "")
                menuControl.MenuDisplayText = _menuitem.Text
                menuControl.MenuBackColor = Common.MENU_BACK_COLOR
                menuControl.MenuForeColor = Common.MENU_FORE_COLOR
                menuControl.IsSeparatorNeeded = _menuitem.IsSeparatorNeeded
                menuControl.Tag = _menuitem
                AddHandler menuControl.MenuClick, AddressOf menuControl_Click
                _menuControlList.Add(menuControl)
            Next

            Dim menuItem As New RaptivityObjects.MenuItem()
            menuItem.Name = "SearchedInteractivities"
            menuItem.Text = Common.GetString("SearchedInteractivitiesText")
            Dim menuControlAccess As New RaptivityMenu()
            menuControlAccess.Name = menuItem.Name
            menuControlAccess.MenuDisplayText = menuItem.Text
            menuControlAccess.MenuBackColor = Common.MENU_BACK_COLOR
            menuControlAccess.MenuForeColor = Common.MENU_FORE_COLOR
            menuControlAccess.IsSeparatorNeeded = False
            ' Zero size keeps the search entry out of sight while it still has a MenuClick
            ' handler, so search results are shown through the normal menu path.
            menuControlAccess.Size = New Size(0, 0)
            menuControlAccess.Tag = menuItem
            AddHandler menuControlAccess.MenuClick, AddressOf menuControl_Click
            _menuControlList.Add(menuControlAccess)
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return _menuControlList
    End Function

#End Region

#End Region

End Class
