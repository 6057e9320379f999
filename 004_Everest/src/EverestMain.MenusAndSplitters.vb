' Drives the main form's menu and toolbar states, routes menu clicks to the shared menu-toolbar
' view, and keeps two splitters and their toggle buttons in step. Menu clicks flow into
' GlobalVars.MenuToolbarViewInst, and the Set* and *State methods push layout values from
' GlobalVars.CorePanelViewObject or a caller's flag onto controls. State is shared through
' GlobalVars singletons, Utils.cancelFlag, _Recentlist and _ExplorerSettingSplitPosition. Every
' method catches its own exceptions and logs them with its qualified name, so a failing step never
' reaches the caller. ShowRecentFiles sets the item texts that OpenInteractivity later reads, and
' AddHandlers must run before recent items can open anything.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Security.Permissions
Imports Everest.WzBldrV2Customization
Imports System.Drawing.Text
Imports Microsoft.Win32

Partial Public Class EverestMain
    Inherits System.Windows.Forms.Form

#Region "Load Each Menu And then Assign the Recent Files to Recent Item"

    ''' <summary>
    ''' Puts the menu into the document-open state. It returns no value, so callers get Nothing, as
    ''' do the other untyped Functions here.
    ''' </summary>
    Public Function LoadInteractivityUpMenu()
        Try
            mnuNew.Enabled = True
            mnuOpen.Enabled = True
            mnuClose.Enabled = True
            mnuSave.Enabled = True
            mnuSaveas.Enabled = True
            mnuPublish.Enabled = True
            ' The Recent menu is enabled only when there is at least one recent entry. The list is
            ' read through GlobalVars.EverestMainInst rather than through Me.
            If (GlobalVars.EverestMainInst.RecentFileList.Count = 0) Then
                mnuRecentFile.Enabled = False
            Else
                mnuRecentFile.Enabled = True
            End If
            mnuExit.Enabled = True
            ' Do Not Remove This
            ' Import Export 
            mnuImport.Enabled = Utils.IsXMLImportExportEnabled
            ' Import, Export and Advanced all take the same Utils flag, so they are always enabled
            ' or disabled together.
            mnuExport.Enabled = Utils.IsXMLImportExportEnabled
            mnuAdvanced.Enabled = Utils.IsXMLImportExportEnabled
            mnuDetailedCustomization.Enabled = True
            mnuExpressCustomization.Enabled = True
            mnuDelete.Enabled = True
            mnuPreview.Enabled = True
            mnuAbout.Enabled = True
            mnuContextIndex.Enabled = True
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.LoadInteractivityUpMenu")
        End Try

    End Function

    ''' <summary>
    ''' Puts the menu into the no-document state: only New, Open, Exit, About and the help index
    ''' stay enabled, and the bottom panel is hidden. Unlike LoadInteractivityUpMenu, it leaves
    ''' mnuRecentFile as it is.
    ''' </summary>
    Public Function LoadStartUpMenu()
        Try
            mnuNew.Enabled = True
            mnuOpen.Enabled = True
            mnuClose.Enabled = False
            mnuSave.Enabled = False
            mnuSaveas.Enabled = False
            mnuPublish.Enabled = False
            ' Do Not Remove This
            ' Import Export Menu
            ' Temporarily disabeled 
            mnuImport.Enabled = False
            mnuExport.Enabled = False
            mnuAdvanced.Enabled = False
            mnuExit.Enabled = True
            mnuDetailedCustomization.Enabled = False
            mnuExpressCustomization.Enabled = False
            mnuDelete.Enabled = False
            mnuPreview.Enabled = False
            mnuAbout.Enabled = True
            mnuContextIndex.Enabled = True
            panBottom.Visible = False
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.LoadStartUpMenu")
        End Try

    End Function

    ''' <summary>
    ''' Startup toolbar sequence: fill the recent items, show the New and Open buttons, then hide
    ''' the document buttons. Each callee has its own Try, so a failure in one step still lets the
    ''' later steps run.
    ''' </summary>
    Public Function LoadMenuToolbars()
        Try
            ShowRecentFiles()
            LoadFileMenu()
            UnLoadInteractivityMenu()
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.LoadMenuToolbars")
        End Try

    End Function

    ''' <summary>
    ''' Hides both the tlb* and btn* sets of document buttons. LoadInteractivityMenu shows exactly
    ''' the same ten controls, so any change to one list must be mirrored in the other.
    ''' </summary>
    Public Function UnLoadInteractivityMenu()
        Try
            tlbSave.Visible = False
            tblDelete.Visible = False
            tlbPublish.Visible = False
            tlbPreview.Visible = False
            tlbHelp.Visible = False
            btnSave.Visible = False
            btnDelete.Visible = False
            btnPreviewTB.Visible = False
            btnPublish.Visible = False
            btnHelp.Visible = False
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.UnLoadInteractivityMenu")
        End Try

    End Function

    ''' <summary>
    ''' Exact inverse of LoadFileMenu for the New and Open toolbar buttons.
    ''' </summary>
    Public Function UnLoadFileMenu()
        Try
            tlbnew.Visible = False
            tlbOpen.Visible = False
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.UnLoadFileMenu")
        End Try

    End Function

    Public Function LoadInteractivityMenu()
        Try
            tlbSave.Visible = True
            tblDelete.Visible = True
            tlbPublish.Visible = True
            tlbPreview.Visible = True
            tlbHelp.Visible = True
            btnSave.Visible = True
            btnDelete.Visible = True
            btnPreviewTB.Visible = True
            btnPublish.Visible = True
            btnHelp.Visible = True
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.LoadInteractivityMenu")
        End Try

    End Function

    Public Function LoadFileMenu()
        Try
            tlbnew.Visible = True
            tlbOpen.Visible = True
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.LoadFileMenu")
        End Try

    End Function

    ''' <summary>
    ''' Routes all five recent-file items to OpenInteractivity. AddHandler attaches again on every
    ''' call, so calling this twice makes one click open the file twice.
    ''' </summary>
    Public Function AddHandlers()
        Try
            AddHandler mnuRecent1.Click, AddressOf OpenInteractivity
            AddHandler mnuRecent2.Click, AddressOf OpenInteractivity
            AddHandler mnuRecent3.Click, AddressOf OpenInteractivity
            AddHandler mnuRecent4.Click, AddressOf OpenInteractivity
            AddHandler mnuRecent5.Click, AddressOf OpenInteractivity
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.AddHandlers")
        End Try

    End Function

    ''' <summary>
    ''' Opens a file chosen from the Recent menu. The item's text is a path without its extension,
    ''' and the configured extension is appended to it. For example, an item reading C:\Work\Quiz
    ''' yields C:\Work\Quiz followed by Utils.INIManager.FileExtension. The sender is read
    ''' late-bound through .text.
    ''' </summary>
    Public Sub OpenInteractivity(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim _file As String
            _file = sender.text & Utils.INIManager.FileExtension
            ' If the file is missing, a message is shown and nothing else happens. The stale entry
            ' remains in the recent list.
            If File.Exists(_file) Then
                ' Every branch hands the path to MenuToolbarViewInst and calls OpenFromRecent,
                ' with one exception: reopening the currently selected file while pnlDCContainer
                ' is showing.
                If GlobalVars.InteractivityExplorerViewInst Is Nothing Then
                    GlobalVars.MenuToolbarViewInst.SeletedInteractivity = _file
                    GlobalVars.MenuToolbarViewInst.OpenFromRecent()
                Else
                    If GlobalVars.InteractivityExplorerViewInst.SelectedInteracivity Is Nothing Then
                        GlobalVars.MenuToolbarViewInst.SeletedInteractivity = _file
                        GlobalVars.MenuToolbarViewInst.OpenFromRecent()
                    ElseIf GlobalVars.InteractivityExplorerViewInst.SelectedInteracivity.ToLower = _file.ToLower Then
                        ' When the selected file is already open with that panel visible, the
                        ' method returns without reopening it.
                        If GlobalVars.EverestMainInst.pnlDCContainer.Visible = True Then

                            Exit Sub
                        End If
                        GlobalVars.MenuToolbarViewInst.SeletedInteractivity = _file
                        GlobalVars.MenuToolbarViewInst.OpenFromRecent()
                    Else
                        GlobalVars.MenuToolbarViewInst.SeletedInteractivity = _file
                        GlobalVars.MenuToolbarViewInst.OpenFromRecent()
                    End If
                End If
            Else
                MsgBox(Utils.GetString("FileNotPresent"), MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
            End If
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.OpenInteractivity")
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Hides the first four drop-down items, then shows and labels item i for entry i of
    ''' _Recentlist. If the list has more entries than there are drop-down items, the indexer
    ''' throws. The exception is logged, and the items already set stay as they are.
    ''' </summary>
    Public Function ShowRecentFiles()

        Try
            For RecentFiles As Int32 = 0 To 3
                mnuRecentFile.DropDownItems(RecentFiles).Visible = False
            Next

            For RecentFiles As Int32 = 0 To _Recentlist.Count - 1
                mnuRecentFile.DropDownItems(RecentFiles).Visible = True
                mnuRecentFile.DropDownItems(RecentFiles).Text = _Recentlist(RecentFiles)
            Next
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.ShowRecentFiles")
        End Try

    End Function

    ''' <summary>
    ''' Persists the current text font name and size through Utils.SetConfigString. The only caller
    ''' here is the Closing handler, on a close that is not cancelled.
    ''' </summary>
    Private Function UpdateConfigurationSettings()
        Try
            'Setting the Text Font Name And Font Size 
            Utils.SetConfigString("TextFontName", TextFontName, "TextFontSize", TextFontSize)
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.UpdateConfigurationSettings")
        End Try

    End Function

    ''' <summary>
    ''' Untyped pass-through to _cacheList. Whatever object is assigned is stored and returned as
    ''' is, with no checking.
    ''' </summary>
    Public Property CacheList() As Object
        Get
            Return _cacheList
        End Get
        Set(ByVal value As Object)
            _cacheList = value
        End Set
    End Property


#Region "Handles MenubarItem Clicked Events"

    ''' <summary>
    ''' Open is allowed only when Utils.IsFullyPaid is true. Otherwise the EXTENDED_DAYS resource
    ''' string is shown and nothing is opened.
    ''' </summary>
    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        Try
            If Utils.IsFullyPaid Then
                GlobalVars.MenuToolbarViewInst.OpenInteractivity(True)
            Else
                MsgBox(Utils.GetString("EXTENDED_DAYS"), MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
            End If
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.mnuOpen_Click")
        End Try

    End Sub

    
    ''' <summary>
    ''' Delete, Close, Save, Save As, Preview, both customization items, TPI and About each forward
    ''' directly to the matching method on GlobalVars.MenuToolbarViewInst. The form keeps no
    ''' document state of its own.
    ''' </summary>
    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Try
            GlobalVars.MenuToolbarViewInst.DeleteInteractivity()
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.mnuDelete_Click")
        End Try

    End Sub

    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Try
            GlobalVars.MenuToolbarViewInst.CloseInteractivity()
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.mnuClose_Click")
        End Try

    End Sub
    
    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        Try
            GlobalVars.MenuToolbarViewInst.SaveWithoutAsking()
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.mnuSave_Click")
        End Try

    End Sub

    Private Sub mnuSaveas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveas.Click
        Try

            GlobalVars.MenuToolbarViewInst.SaveAsInteractivity()
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.mnuSaveas_Click")
        End Try

    End Sub

    Private Sub mnuPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPreview.Click
        Try
            GlobalVars.MenuToolbarViewInst.Preview()
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.mnuPreview_Click")
        End Try

    End Sub

    Private Sub mnuDetailedCustomization_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDetailedCustomization.Click
        Try
            GlobalVars.MenuToolbarViewInst.DetailedCustomization()
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.mnuDetailedCustomization_Click")
        End Try

    End Sub

    Private Sub mnuExpressCustomization_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExpressCustomization.Click
        Try
            GlobalVars.MenuToolbarViewInst.ExpressCustomization()
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.mnuExpressCustomization_Click")
        End Try

    End Sub

    Private Sub mnuTPI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTPI.Click
        Try
            GlobalVars.MenuToolbarViewInst.ShowTPIDocument()
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.mnuTPI_Click")
        End Try

    End Sub

    ''' <summary>
    ''' ExitApllication may set Utils.cancelFlag. The form is closed only when that flag stays
    ''' False. Closing it raises EverestMain_Closing, which calls ExitApllication a second time.
    ''' </summary>
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Try
            GlobalVars.MenuToolbarViewInst.ExitApllication()
            If Utils.cancelFlag = False Then
                If GlobalVars.EverestMainInst IsNot Nothing Then
                    GlobalVars.EverestMainInst.Close()
                End If
            End If
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.mnuExit_Click")
        End Try

    End Sub

    ''' <summary>
    ''' These three cmd* handlers have no Handles clause, so they run only if wired up with
    ''' AddHandler. Each one passes its sender and e straight to the matching btn* handler.
    ''' </summary>
    Private Sub cmdPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            btnPreview_Click(sender, e)
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.cmdPreview_Click")
        End Try

    End Sub

    Private Sub cmdDetailedCustomization_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            btnDetailCustomization_Click(sender, e)
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.cmdDetailedCustomization_Click")
        End Try

    End Sub
  
    Private Sub cmdWizardBased_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            btnWizardCustomization_Click(sender, e)
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.cmdWizardBased_Click")
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Gives MenuToolbarViewInst a chance to veto the close through Utils.cancelFlag. If that view
    ''' is Nothing, the flag keeps whatever value it already had.
    ''' </summary>
    Private Sub EverestMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If Not IsNothing(GlobalVars.MenuToolbarViewInst) Then
                GlobalVars.MenuToolbarViewInst.ExitApllication()
            End If

            ' On a close that is not cancelled, the font settings are saved and the temporary
            ' gsfiles folder is removed. On a cancelled close, e.Cancel keeps the form open.
            If Utils.cancelFlag = False Then
                UpdateConfigurationSettings()

                ' With an all-users data path of C:\ProgramData and an application name of App,
                ' this gives C:\ProgramData\App\Interactivities\gsfiles. Here + and & both
                ' concatenate strings.
                Dim gsFilePath As String = Utils.AllUsersApplicationDataPath & "\" + Utils.INIManager.ApplicationName & "\Interactivities\gsfiles"
                If Directory.Exists(gsFilePath) Then
                    ' The recursive delete removes the folder and everything in it. If it throws,
                    ' the catch logs the error, and because e.Cancel is still False the form
                    ' closes anyway.
                    Directory.Delete(gsFilePath, True)
                End If
            Else
                e.Cancel = True
            End If
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.EverestMain_Closing")
        End Try

    End Sub

#Region "navigate to Everest Website"
    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Try
            GlobalVars.MenuToolbarViewInst.ShowAboutEverest()
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.mnuAbout_Click")
        End Try

    End Sub
 
#End Region

    ''' <summary>
    ''' Toggles the left pane between collapsed (position 0) and open. When it opens, 229 and then
    ''' 230 are assigned, so the final width is 230. The arrow shows Left when the pane is open and
    ''' Right when it is collapsed, the same rule splitMain_LocationChanged applies. Image paths are
    ''' EvrestPath joined directly to Images\..., so EvrestPath must end with a separator.
    ''' </summary>
    Private Sub cmdMainSplit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMainSplit.Click
        Try
            Dim _image As Image
            If Not IsNothing(GlobalVars.ApplicationControllerInst) Then
                If (splitMain.SplitPosition = 0) Then
                    splitMain.SplitPosition = 229
                    splitMain.SplitPosition = 230
                    _image = LoadImage(GlobalVars.ApplicationControllerInst.EvrestPath & "Images\Left.gif")
                    cmdMainSplit.Image = _image
                Else
                    splitMain.SplitPosition = 0
                    _image = LoadImage(GlobalVars.ApplicationControllerInst.EvrestPath & "Images\Right.gif")
                    cmdMainSplit.Image = _image
                End If
            End If
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.cmdMainSplit_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the two toggle buttons attached to their splitters whenever splitMain moves, and
    ''' re-derives the arrow image from SplitPosition.
    ''' </summary>
    Private Sub splitMain_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles splitMain.LocationChanged
        Try

            Dim _image As Image

            If Not IsNothing(GlobalVars.ApplicationControllerInst) Then
                'update the position of the two-way interface splitter button accordingly
                'whenever the splitter moves
                cmdMainSplit.Left = splitMain.Left
                ' Centres the button horizontally over splitExplorerSettings. The / operator gives
                ' a Double, and assigning it to Left rounds to even. For example, Left 230, Width
                ' 801 and a button width of 20 give 230 + 400.5 - 10 = 620.5, which becomes 620.
                cmdSplitExpSettings.Left = (splitExplorerSettings.Left + (splitExplorerSettings.Width / 2)) - (cmdSplitExpSettings.Width / 2)
                'update the position of the Startup Page image(if applicable) accordingly
                If Not IsNothing(GlobalVars.StartupViewInst) Then
                    ' The startup page repositions itself only when it exists.
                    GlobalVars.StartupViewInst.SetPosition()
                End If
                If (splitMain.SplitPosition = 0) Then
                    _image = LoadImage(GlobalVars.ApplicationControllerInst.EvrestPath & "Images\Right.gif")
                    cmdMainSplit.Image = _image
                Else
                    _image = LoadImage(GlobalVars.ApplicationControllerInst.EvrestPath & "Images\Left.gif")
                    cmdMainSplit.Image = _image
                End If
            End If
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.splitMain_LocationChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Toggles the explorer-settings splitter. When it sits at the remembered position, it is set
    ''' to 500 and shows the Down arrow. Otherwise it is pushed to the primary screen's height and
    ''' shows the Up arrow.
    ''' </summary>
    Private Sub cmdSplitExpSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSplitExpSettings.Click
        Try
            If Not IsNothing(GlobalVars.ApplicationControllerInst) Then
                Dim _image As Image
                If splitExplorerSettings.SplitPosition = _ExplorerSettingSplitPosition Then
                    'When ExplorerSettingSplitPosition is set to "_ExplorerSettingSplitPosition", 
                    'then toobar cmdSplitExpSettings should be set to down arrow 
                    splitExplorerSettings.SplitPosition = 500
                    _image = LoadImage(GlobalVars.ApplicationControllerInst.EvrestPath & "Images\Down.gif")
                    cmdSplitExpSettings.Image = _image
                Else
                    'When ExplorerSettingSplitPosition is set to Screen.PrimaryScreen.Bounds.Height, 
                    'then toobar cmdSplitExpSettings should be set to up arrow
                    splitExplorerSettings.SplitPosition = Screen.PrimaryScreen.Bounds.Height
                    ' Stores the position read back from the splitter, not the requested screen
                    ' height, because that stored value is what the next click compares against.
                    _ExplorerSettingSplitPosition = splitExplorerSettings.SplitPosition
                    _image = LoadImage(GlobalVars.ApplicationControllerInst.EvrestPath & "Images\Up.gif")
                    cmdSplitExpSettings.Image = _image
                End If
            End If
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.cmdSplitExpSettings_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the settings toggle button vertically aligned with its splitter. The button shows the
    ''' Up arrow only at position 661 and the Down arrow at any other position.
    ''' </summary>
    Private Sub splitExplorerSettings_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles splitExplorerSettings.LocationChanged
        Try
            If Not IsNothing(GlobalVars.ApplicationControllerInst) Then
                'update the position of the Explorer Settings splitter button accordingly
                'whenever the position of splitter moves
                cmdSplitExpSettings.Top = splitExplorerSettings.Top
                If splitExplorerSettings.SplitPosition = 661 Then
                    Dim _image As Image
                    _image = LoadImage(GlobalVars.ApplicationControllerInst.EvrestPath & "Images\Up.gif")
                    cmdSplitExpSettings.Image = _image
                Else
                    Dim _image As Image
                    _image = LoadImage(GlobalVars.ApplicationControllerInst.EvrestPath & "Images\Down.gif")
                    cmdSplitExpSettings.Image = _image
                End If
            End If
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.splitExplorerSettings_LocationChanged")
        End Try

    End Sub


#Region "Menu Item For Launching Help"

    ''' <summary>
    ''' On clicking this event the, help contents for raptivity are launched.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param> 
    ''' <remarks></remarks>
    Public Sub mnuContextIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContextIndex.Click
        ' Registers the introductory topic as the form's F1 keyword, then opens that same topic
        ' from the help file named in hlpContent.HelpNamespace.
        Try
            hlpContent.SetHelpKeyword(Me, "Introducing Raptivity.htm")
            Help.ShowHelp(Me, hlpContent.HelpNamespace, HelpNavigator.Topic, "Introducing Raptivity.htm")
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.mnuContextIndex_Click")
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' The Set* methods pull their values from GlobalVars.CorePanelViewObject, so that object must
    ''' hold the desired values before one of them is called.
    ''' </summary>
    Public Function SetMainSplitPosition()
        Try
            splitMain.SplitPosition = GlobalVars.CorePanelViewObject.MainSplitPosition
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.SetMainSplitPosition")
        End Try

    End Function

    Public Function SetExplorerSettingSplitPosition()
        Try
            splitExplorerSettings.SplitPosition = GlobalVars.CorePanelViewObject.ExplorerSettingSplitPosition
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.SetExplorerSettingSplitPosition")
        End Try

    End Function

    Public Function SetEditorHeadingText()
        Try
            lblEditorHeading.Text = GlobalVars.CorePanelViewObject.EditorHeadingText
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.SetEditorHeadingText")
        End Try

    End Function

    Public Function SetInteractivityName()
        Try
            lblName.Text = GlobalVars.CorePanelViewObject.InteractivityName
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.SetInteractivityName")
        End Try

    End Function

    Public Function MainSplitState(ByVal isVisible As Boolean)
        Try
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.MainSplitState")
        End Try

    End Function

    ''' <summary>
    ''' ExplorerSettingSplitState and the three *PanelState methods below each copy the isVisible
    ''' flag straight onto one container. This lets outside code show or hide a layout region
    ''' without reaching into the form's controls.
    ''' </summary>
    Public Function ExplorerSettingSplitState(ByVal isVisible As Boolean)
        Try
            splitExplorerSettings.Visible = isVisible
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.ExplorerSettingSplitState")
        End Try

    End Function

    Public Function BottomPanelState(ByVal isVisible As Boolean)
        Try
            panBottom.Visible = isVisible
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.BottomPanelState")
        End Try

    End Function

    Public Function EditorHeadingPanelState(ByVal isVisible As Boolean)
        Try
            panEditorHeading.Visible = isVisible
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.EditorHeadingPanelState")
        End Try

    End Function

    Public Function LeftPanelState(ByVal isVisible As Boolean)
        Try
            panLeft.Visible = isVisible
        Catch ex As Exception
            Utils.LogException(ex, "EverestMain.LeftPanelState")
        End Try

    End Function

    ''' <summary>
    ''' Swallows WM_NCLBUTTONDBLCLK, the Windows message for a left double-click on the non-client
    ''' area such as the title bar, so that gesture gets no default handling such as maximize or
    ''' restore.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_NCLBUTTONDBLCLK Then
            Exit Sub

        End If
        ' Every other message must still reach the base class, or the form would stop painting and
        ' responding.
        MyBase.WndProc(m)
    End Sub

End Class
