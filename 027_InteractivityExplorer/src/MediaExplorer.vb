Imports System.IO
Imports System.Reflection
Imports RaptivityObjects
Imports ThumbnailInterface
Imports BasicContorls
Imports RenreVan

''' <summary>
''' The media explorer: the user picks an interaction model to start an interactivity from. The
''' left pane holds the menus that Manifest.xml (MenuExtensions) lists, each built by its menu
''' assembly, and the explorer tree of packs, categories and models. The menus raise nine events
''' that this dialog shows: tiles, breadcrumb links, the pack checkbox, descriptions and the preview
''' pane. Inserting a model sets Common.SelectedInteractivity and closes the dialog.
''' </summary>
Public Class MediaExplorer
    Inherits Form

    Private Const CLASSNAME As String = "MediaExplorer"

#Region " Controls "
    Private pnlLeft As New Panel
    Private pnlMenus As New FlowLayoutPanel
    ''' <summary>Public: the learning theory wizard copies it (MiscMenu reads it late-bound).</summary>
    Public WithEvents trvExplorerView As New TreeView
    Private pnlTop As New Panel
    Private txtSearch As New TextBox
    Private WithEvents btnSearch As New Button
    Private lblMainDescription As New Label
    Private pnlNavigation As New Panel
    Private pnlInfo As New Panel
    Private lblInfoName As New Label
    Private lblInfoDescription As New Label
    Private pnlTiles As New FlowLayoutPanel
    Private panPreview As PanMediaExplorerView
#End Region

    ''' <summary>The menu objects built from the manifest, kept alive while their controls are shown.</summary>
    Private mobjMenus As New List(Of Object)
    Private mobjCheckBox As CheckBox

    Public Sub New()
        Try
            StartExplorerData()
            BuildLayout()
            FillExplorerTree()
            LoadMenus()
        Catch ex As Exception
            Common.LogException(ex, CLASSNAME & ".New")
        End Try
    End Sub

#Region " Start "
    ''' <summary>
    ''' Loads the pack data once a process: the licence and settings objects, the paths, then
    ''' menus, packs, select packs, favourites and examples.
    ''' </summary>
    Private Sub StartExplorerData()
        If Common.LicObject Is Nothing Then Common.LicObject = REnginePermitManager.Utils.LicenseObject
        If Common.INIObject Is Nothing Then Common.INIObject = Common.LicObject.INIManager
        If Common.AllPacks Is Nothing Then
            Common.SetPathVariables()
            Dim objFiller As New XmlDataObjectsFiller
            objFiller.LoadMediaExplorerXML()
        End If
    End Sub

    Private Sub BuildLayout()
        Text = Common.GetString("MediaExplorerTitle")
        ClientSize = New Size(1000, 700)
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
        Font = New Font("Arial", 9)

        pnlLeft.Dock = DockStyle.Left
        pnlLeft.Width = 240
        pnlMenus.Dock = DockStyle.Top
        pnlMenus.FlowDirection = FlowDirection.TopDown
        pnlMenus.WrapContents = False
        pnlMenus.AutoSize = True
        trvExplorerView.Dock = DockStyle.Fill
        trvExplorerView.HideSelection = False
        pnlLeft.Controls.Add(trvExplorerView)
        pnlLeft.Controls.Add(pnlMenus)

        pnlTop.Dock = DockStyle.Top
        pnlTop.Height = 64
        txtSearch.SetBounds(8, 8, 300, 20)
        txtSearch.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        txtSearch.AutoCompleteSource = AutoCompleteSource.CustomSource
        txtSearch.AutoCompleteCustomSource = Common.ChachedSearchStrings
        btnSearch.SetBounds(314, 6, 80, 24)
        btnSearch.Text = Common.GetString("SearchText")
        lblMainDescription.SetBounds(8, 36, 740, 26)
        pnlTop.Controls.AddRange(New Control() {txtSearch, btnSearch, lblMainDescription})
        AcceptButton = btnSearch

        pnlNavigation.Dock = DockStyle.Top
        pnlNavigation.Height = 24
        pnlNavigation.BackColor = Color.DimGray

        pnlInfo.Dock = DockStyle.Bottom
        pnlInfo.Height = 56
        lblInfoName.SetBounds(8, 4, 740, 18)
        lblInfoName.Font = New Font("Arial", 9, FontStyle.Bold)
        lblInfoDescription.SetBounds(8, 22, 740, 32)
        pnlInfo.Controls.AddRange(New Control() {lblInfoName, lblInfoDescription})

        pnlTiles.Dock = DockStyle.Fill
        pnlTiles.AutoScroll = True
        panPreview = New PanMediaExplorerView
        panPreview.Dock = DockStyle.Fill
        panPreview.Visible = False

        Controls.Add(pnlTiles)
        Controls.Add(panPreview)
        Controls.Add(pnlInfo)
        Controls.Add(pnlNavigation)
        Controls.Add(pnlTop)
        Controls.Add(pnlLeft)
    End Sub

    ''' <summary>Packs, their categories and their models; each node's Tag is the object.</summary>
    Private Sub FillExplorerTree()
        If Common.AllPacks Is Nothing Then Exit Sub
        For Each objPack As Pack In Common.AllPacks
            Dim objPackNode As TreeNode = trvExplorerView.Nodes.Add(objPack.Name)
            objPackNode.Tag = objPack
            For Each objCategory As Category In objPack.Categories
                Dim objCategoryNode As TreeNode = objPackNode.Nodes.Add(objCategory.Name)
                objCategoryNode.Tag = objCategory
                For Each objModel As Interactivity In objCategory.Interactivities
                    objCategoryNode.Nodes.Add(objModel.Name).Tag = objModel
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Builds each menu that Manifest.xml lists: its assembly (AssemblyPath, beside the manifest)
    ''' holds the class with CreateMenuItems, which makes one menu control per item.
    ''' </summary>
    Private Sub LoadMenus()
        If Common.MenuExtensions Is Nothing Then Exit Sub
        Dim strRoot As String = Path.GetDirectoryName(Common.LicObject.INIManager.ApplicationInstallPath)
        If strRoot Is Nothing Then strRoot = Common.LicObject.INIManager.ApplicationInstallPath
        Dim strMenuFolder As String = strRoot & "/" & Common.GetString("MenuExtensionsDirectory")
        Dim objDefault As Control = Nothing
        For Each objExtension As MenuExtension In Common.MenuExtensions
            Try
                Dim objAssembly As Assembly = Assembly.LoadFrom(Path.Combine(strMenuFolder, objExtension.AssemblyPath))
                Dim objType As Type = objAssembly.GetTypes().First(Function(t) t.GetMethod("CreateMenuItems") IsNot Nothing)
                Dim objMenu As Object = Activator.CreateInstance(objType)
                HookMenuEvents(objMenu)
                mobjMenus.Add(objMenu)
                For Each objControl As Control In objMenu.CreateMenuItems(objExtension.MenuItems)
                    Dim objItem As RaptivityObjects.MenuItem = TryCast(objControl.Tag, RaptivityObjects.MenuItem)
                    objControl.Margin = New Padding(0, If(objItem Is Nothing, 0, objItem.Space), 0, 0)
                    pnlMenus.Controls.Add(objControl)
                    If objItem IsNot Nothing AndAlso objItem Is Common.DefaultMenu Then objDefault = objControl
                Next
            Catch ex As Exception
                Common.LogException(ex, CLASSNAME & ".LoadMenus " & objExtension.Name)
            End Try
        Next
        If objDefault Is Nothing AndAlso pnlMenus.Controls.Count > 0 Then objDefault = pnlMenus.Controls(0)
        If TypeOf objDefault Is RaptivityMenu Then CType(objDefault, RaptivityMenu).PerformClick()
    End Sub

    ''' <summary>Each menu assembly declares its own event types, so the handlers are joined by name.</summary>
    Private Sub HookMenuEvents(ByVal pobjMenu As Object)
        For Each strEvent As String In New String() {"Selected", "Display", "DisplayChkbox", "ShowInfo", "ShowMainDescription", "Modified", "ShowPreview", "ShowAssetInfo", "UpdateNaviagation"}
            Dim objEvent As EventInfo = pobjMenu.GetType().GetEvent(strEvent)
            Dim objHandler As MethodInfo = Me.GetType().GetMethod("Menu_" & strEvent, BindingFlags.Instance Or BindingFlags.NonPublic)
            objEvent.AddEventHandler(pobjMenu, [Delegate].CreateDelegate(objEvent.EventHandlerType, Me, objHandler))
        Next
    End Sub
#End Region

#Region " Menu events "
    ''' <summary>Marks the menu entry chosen.</summary>
    Private Sub Menu_Selected(ByVal sender As Object, ByVal cntrl As Control)
        For Each objControl As Control In pnlMenus.Controls
            If TypeOf objControl Is RaptivityMenu Then
                CType(objControl, RaptivityMenu).MenuBackColor = If(objControl Is cntrl, Common.MENU_SELECTED_COLOR, Common.MENU_BACK_COLOR)
            End If
        Next
    End Sub

    ''' <summary>Replaces the tiles: models' tiles stop their movies on the way out and start them on the way in.</summary>
    Private Sub Menu_Display(ByVal sender As Object, ByVal controlList As ArrayList)
        Try
            pnlTiles.SuspendLayout()
            For Each objOld As Control In pnlTiles.Controls.Cast(Of Control).ToList()
                If TypeOf objOld Is ThumbnailBase Then CType(objOld, ThumbnailBase).StopMovie()
                pnlTiles.Controls.Remove(objOld)
            Next
            If controlList IsNot Nothing Then
                For Each objTile As Control In controlList
                    pnlTiles.Controls.Add(objTile)
                    If TypeOf objTile Is ThumbnailBase Then CType(objTile, Object).StartMovie()
                Next
            End If
            pnlTiles.ResumeLayout()
            panPreview.StopMovie()
            panPreview.Visible = False
            pnlTiles.Visible = True
        Catch ex As Exception
            Common.LogException(ex, CLASSNAME & ".Menu_Display")
        End Try
    End Sub

    Private Sub Menu_DisplayChkbox(ByVal sender As Object, ByVal chkBox As CheckBox)
        If mobjCheckBox IsNot Nothing Then pnlNavigation.Controls.Remove(mobjCheckBox)
        mobjCheckBox = chkBox
        pnlNavigation.Controls.Add(chkBox)
        chkBox.BringToFront()
    End Sub

    Private Sub Menu_ShowInfo(ByVal sender As Object, ByVal info As String())
        lblInfoName.Text = info(0)
        lblInfoDescription.Text = If(info.Length > 1, info(1), "")
    End Sub

    Private Sub Menu_ShowMainDescription(ByVal sender As Object, ByVal description As String)
        lblMainDescription.Text = description
    End Sub

    Private Sub Menu_Modified(ByVal sender As Object, ByVal modifiedItem As String)
        UpdateUI(sender, modifiedItem)
    End Sub

    ''' <summary>sender is the model's tile: the preview pane takes the tiles' place.</summary>
    Private Sub Menu_ShowPreview(ByVal sender As Object, ByVal e As EventArgs)
        ShowInPreview(CType(sender, Control).Tag)
    End Sub

    ''' <summary>sender is the context menu entry; its strip's Tag is the tile.</summary>
    Private Sub Menu_ShowAssetInfo(ByVal sender As Object, ByVal e As EventArgs)
        ShowAssetInfo(CType(sender, ToolStripItem).Owner.Tag)
    End Sub

    ''' <summary>The breadcrumb: the links left to right; a new trail drops the pack checkbox.</summary>
    Private Sub Menu_UpdateNaviagation(ByVal sender As Object, ByVal linlList As List(Of LinkLabel))
        pnlNavigation.Controls.Clear()
        mobjCheckBox = Nothing
        Dim intLeft As Integer = 4
        For Each objLink As LinkLabel In linlList
            objLink.Location = New Point(intLeft, 3)
            objLink.LinkColor = Color.White
            pnlNavigation.Controls.Add(objLink)
            intLeft += objLink.Width + 4
        Next
    End Sub
#End Region

#Region " Called by the preview pane "
    ''' <summary>
    ''' After My Favorites or My Examples changed, the page showing them is built again through its
    ''' menu entry.
    ''' </summary>
    Public Sub UpdateUI(ByVal sender As Object, ByVal pstrModifiedItem As String)
        If Not pstrModifiedItem.Equals(Common.CurrentPage, StringComparison.OrdinalIgnoreCase) Then Exit Sub
        For Each objControl As Control In pnlMenus.Controls
            If TypeOf objControl Is RaptivityMenu AndAlso objControl.Name.Equals(pstrModifiedItem, StringComparison.OrdinalIgnoreCase) Then
                CType(objControl, RaptivityMenu).PerformClick()
            End If
        Next
    End Sub

    ''' <summary>The information and checklist of the model in the control's Tag.</summary>
    Public Sub ShowAssetInfo(ByVal pobjControl As Object)
        Dim objModel As Interactivity = TryCast(CType(pobjControl, Control).Tag, Interactivity)
        If objModel Is Nothing Then Exit Sub
        Dim strInfo As String = objModel.Name & vbCrLf & objModel.Description & vbCrLf
        If objModel.Is508Compliant Then strInfo &= vbCrLf & objModel.Standard508Information
        If objModel.IsSoundEnabled Then strInfo &= vbCrLf & objModel.SoundInformation
        If objModel.IsFlexibilityEnabled Then strInfo &= vbCrLf & objModel.FlexibilityInformation
        If objModel.IsSnapEnabled Then strInfo &= vbCrLf & objModel.SnapInformation
        If objModel.IsXMLImportExportEnabled Then strInfo &= vbCrLf & objModel.XMLImportExportInformation
        If objModel.IsHTML5Enabled Then strInfo &= vbCrLf & objModel.HTML5Information
        MessageBox.Show(strInfo, Common.GetString("InformationandChecklistText"), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
#End Region

    Private Sub ShowInPreview(ByVal pobjItem As Object)
        pnlTiles.Visible = False
        panPreview.Visible = True
        panPreview.ShowView(pobjItem)
    End Sub

    Private Sub trvExplorerView_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles trvExplorerView.AfterSelect
        ShowInPreview(e.Node.Tag)
    End Sub

    ''' <summary>The models whose name or keywords hold the text, shown through the search results entry.</summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        Try
            Dim strText As String = txtSearch.Text.Trim().ToLower()
            If strText = "" OrElse Common.AllPacks Is Nothing Then Exit Sub
            Common.SearchedInteractivities = New InteractivityList
            For Each objPack As Pack In Common.AllPacks
                For Each objCategory As Category In objPack.Categories
                    For Each objModel As Interactivity In objCategory.Interactivities
                        If (objModel.Name & "," & objModel.Keywords).ToLower().Contains(strText) AndAlso Not Common.SearchedInteractivities.Contains(objModel) Then
                            Common.SearchedInteractivities.Add(objModel)
                        End If
                    Next
                Next
            Next
            For Each objControl As Control In pnlMenus.Controls
                If objControl.Name = "SearchedInteractivities" Then CType(objControl, RaptivityMenu).PerformClick()
            Next
        Catch ex As Exception
            Common.LogException(ex, CLASSNAME & ".btnSearch_Click")
        End Try
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        For Each objControl As Control In pnlTiles.Controls
            If TypeOf objControl Is ThumbnailBase Then CType(objControl, ThumbnailBase).StopMovie()
        Next
        panPreview.StopMovie()
        MyBase.OnFormClosed(e)
    End Sub

#Region " Public "
    ''' <summary>Shows the explorer; gives the picked model's details, or Nothing when none was picked.</summary>
    Public Function ShowMediaExplorer() As InteractionThumbnail
        Common.SelectedInteractivity = Nothing
        ShowDialog()
        If Common.SelectedInteractivity Is Nothing Then Return Nothing
        Return Common.GetThumbnailFromInteractivity(Common.SelectedInteractivity)
    End Function

    ''' <summary>Shows the explorer; gives the picked model's definition file, or "" when none was picked.</summary>
    Public Function ShowMediaExplorer(ByVal pintInteractivityCount As Integer) As String
        Common.SelectedInteractivity = Nothing
        ShowDialog()
        If Common.SelectedInteractivity Is Nothing Then Return ""
        Return Common.SelectedInteractivity.IDXFilePath
    End Function
#End Region

End Class
