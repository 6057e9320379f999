' Builds and drives the main window's shared toolbar: CommonToolStrip creates the buttons, adds
' them to the one Shared ToolStrip, wires their click handlers, styles them and hands the
' undo/redo buttons and some view and settings controls to REngineCustomization.Utils. Each button
' click runs its own handler first, if it has one, and then HandleToolStripClick.
' HandleToolStripClick picks an action by the button's tooltip text, so New, Open, View, Publish
' and Settings work only through it. All state lives in Shared fields, so every caller works on
' the same strip and buttons. Most handlers pass the click on to the main form, the interactivity
' editor held in Utils, or a modal dialog, and log any exception instead of raising it.
Imports System.Windows.Forms.ToolStrip
Imports REngineCustomization
Imports System
Imports System.Drawing

''' <summary>
''' Holds only Shared members, so the toolbar and its buttons act as one instance for the whole
''' application.
''' </summary>
Public NotInheritable Class RaptivityToolstripMenu
    Const CLASSNAME As String = "RaptivityToolstripMenu"
    ''' <summary>
    ''' Created once with the type and only filled in by CommonToolStrip, so items added there are
    ''' appended to whatever the strip already holds.
    ''' </summary>
    Public Shared _toolstrip As New System.Windows.Forms.ToolStrip()
    ''' <summary>
    ''' The buttons kept in Shared fields are the ones other methods must reach later;
    ''' InvisibleToolstripbuttons forces these five visible, and UpgradeEnabledDisabled changes the
    ''' upgrade button.
    ''' </summary>
    Public Shared _newToolStripButton As New System.Windows.Forms.ToolStripButton()
    Public Shared _openToolStripButton As New System.Windows.Forms.ToolStripButton()
    Public Shared _Help As New System.Windows.Forms.ToolStripButton()
    Public Shared _UpgradeToolStripButton As New System.Windows.Forms.ToolStripButton()
    Public Shared _writeToSupportButton As New System.Windows.Forms.ToolStripButton()

    ''' <summary>
    ''' Code for designing Toolstrip menu
    ''' </summary>
    ''' <remarks>Creation 2</remarks>
    Public Shared Function CommonToolStrip() As System.Windows.Forms.ToolStrip

        ' These assignments replace the Shared field instances, so the buttons placed on the strip
        ' are these new ones and not the ones created with the fields; the other buttons exist
        ' only in locals and are reached later only through the strip's Items.
        _newToolStripButton = New System.Windows.Forms.ToolStripButton(RaptivityToolstrip.TS_new)
        Dim _newToolStripSeparator As New System.Windows.Forms.ToolStripSeparator()
        Dim _SettingToolStripButton As New System.Windows.Forms.ToolStripButton(RaptivityToolstrip.Ts_setting)
        Dim _ViewToolStripButton As New System.Windows.Forms.ToolStripButton(RaptivityToolstrip.TS_view)
        Dim _PublishToolStripButton As New System.Windows.Forms.ToolStripButton(RaptivityToolstrip.TS_Publish)
        Dim _saveseparatort As New System.Windows.Forms.ToolStripSeparator()
        Dim _saveToolStripButton As New System.Windows.Forms.ToolStripButton(RaptivityToolstrip.TS_Save)
        Dim _saveAsToolStripButton As New System.Windows.Forms.ToolStripButton(RaptivityToolstrip.TS_saveas)
        Dim _saveAsMyExampleToolstripButton As New System.Windows.Forms.ToolStripButton(RaptivityToolstrip.TS_saveasexample)
        Dim _undoSeparator As New System.Windows.Forms.ToolStripSeparator()
        Dim _undoToolStripButton As New System.Windows.Forms.ToolStripButton(RaptivityToolstrip.TS_undo)
        Dim _redoToolStripButton As New System.Windows.Forms.ToolStripButton(RaptivityToolstrip.TS_redo)
        Dim _TS_IrrelevantSeperator As New System.Windows.Forms.ToolStripSeparator()
        Dim _SpellcheckToolStripButton As New System.Windows.Forms.ToolStripButton(RaptivityToolstrip.TS_spellcheck)
        _writeToSupportButton = New System.Windows.Forms.ToolStripButton(RaptivityToolstrip.TS_writetosupport)
        _Help = New System.Windows.Forms.ToolStripButton(RaptivityToolstrip.TS_help)
        _UpgradeToolStripButton = New System.Windows.Forms.ToolStripButton(RaptivityToolstrip.TS_upgrade)
        _openToolStripButton = New System.Windows.Forms.ToolStripButton(RaptivityToolstrip.TS_open)

        Try
            ' The New button takes its tooltip from RaptivityToolstrip.NewToolTip rather than
            ' GetString, because HandleToolStripClick compares against that same value to
            ' recognise a click on New.
            _newToolStripButton.ToolTipText = RaptivityToolstrip.NewToolTip
            _openToolStripButton.ToolTipText = GetString("ToolstripOpen")
            _SettingToolStripButton.ToolTipText = GetString("ToolstripSetting")
            _ViewToolStripButton.ToolTipText = GetString("ToolstripView")
            _PublishToolStripButton.ToolTipText = GetString("ToolstripPublish")
            _saveToolStripButton.ToolTipText = GetString("ToolstripSave")
            _saveAsToolStripButton.ToolTipText = GetString("ToolstripSaveAs")
            _redoToolStripButton.ToolTipText = GetString("ToolstripRedo")
            _undoToolStripButton.ToolTipText = GetString("ToolstripUndo")
            _saveAsMyExampleToolstripButton.ToolTipText = GetString("ToolstripSaveExm")
            _SpellcheckToolStripButton.ToolTipText = GetString("ToolstripSpellcheck")
            _Help.ToolTipText = GetString("Toolstriphelp")
            _UpgradeToolStripButton.ToolTipText = GetString("ToolstripUpgrade")
            _writeToSupportButton.ToolTipText = GetString("ToolstripWritetosupp")
            ' The order of the Items.Add calls below is the left-to-right order on screen, with
            ' separators dividing the file, save, undo/redo and help groups.
            _toolstrip.Name = String.Empty
            _toolstrip.Items.Add(_newToolStripButton)
            _toolstrip.Items.Add(_openToolStripButton)
            _toolstrip.Items.Add(_newToolStripSeparator)
            _toolstrip.Items.Add(_SettingToolStripButton)
            _toolstrip.Items.Add(_ViewToolStripButton)
            _toolstrip.Items.Add(_PublishToolStripButton)
            _toolstrip.Items.Add(_saveseparatort)
            _toolstrip.Items.Add(_saveToolStripButton)
            _toolstrip.Items.Add(_saveAsToolStripButton)
            _toolstrip.Items.Add(_saveAsMyExampleToolstripButton)
            _toolstrip.Items.Add(_undoSeparator)
            _toolstrip.Items.Add(_undoToolStripButton)
            _toolstrip.Items.Add(_redoToolStripButton)
            _toolstrip.Items.Add(_TS_IrrelevantSeperator)
            _toolstrip.Items.Add(_SpellcheckToolStripButton)
            _toolstrip.Items.Add(_Help)
            _toolstrip.Items.Add(_UpgradeToolStripButton)
            _toolstrip.Items.Add(_writeToSupportButton)
            ' Only these nine buttons get a dedicated handler. SetToolstripProperties later adds
            ' HandleToolStripClick to every button, so these handlers run first on a click and
            ' HandleToolStripClick runs after them.
            AddHandler _undoToolStripButton.Click, AddressOf RaptivityToolstripMenu.Undo
            AddHandler _redoToolStripButton.Click, AddressOf RaptivityToolstripMenu.Redo
            AddHandler _saveToolStripButton.Click, AddressOf RaptivityToolstripMenu.Save
            AddHandler _saveAsToolStripButton.Click, AddressOf RaptivityToolstripMenu.SaveAs
            AddHandler _saveAsMyExampleToolstripButton.Click, AddressOf RaptivityToolstripMenu.SetAsMyExample
            AddHandler _SpellcheckToolStripButton.Click, AddressOf RaptivityToolstripMenu.SpellCheck
            AddHandler _writeToSupportButton.Click, AddressOf RaptivityToolstripMenu.writeToSupport
            AddHandler _Help.Click, AddressOf RaptivityToolstripMenu.Help
            AddHandler _UpgradeToolStripButton.Click, AddressOf RaptivityToolstripMenu.Upgrade
            ' Width is set again in SetToolstripProperties, which sets AutoSize to False first;
            ' this earlier value has no lasting effect on the final width.
            _toolstrip.Width = GlobalVars.EverestMainInst.Width
            ' Undo and redo start disabled; passing them to Utils lets the editor engine enable
            ' them once it has something to undo or redo.
            _undoToolStripButton.Enabled = False
            _redoToolStripButton.Enabled = False
            REngineCustomization.Utils.UndoToolstripButton = _undoToolStripButton
            REngineCustomization.Utils.RedoToolstripButton = _redoToolStripButton
            ' Hands controls from MenuViewForm and SettingsView to the engine, so the engine can
            ' read or set the view and alignment options directly.
            REngineCustomization.Utils.FittoViewRadioButton = MenuViewForm.FitToScreen
            REngineCustomization.Utils.DefaultViewRadioButton = MenuViewForm.DefaultView
            REngineCustomization.Utils.chkRightLeft = SettingsView.chkAlignment
            REngineCustomization.Utils.MoveRightRadioButton = MenuViewForm.Right
            REngineCustomization.Utils.MoveLeftRadioButton = MenuViewForm.Left
            ' Styling must come after all items are added, because SetToolstripProperties walks
            ' the Items collection and attaches HandleToolStripClick to each button it finds then.
            SetToolstripProperties(_toolstrip)
            ' Passing False hides every button and separator, then InvisibleToolstripbuttons shows
            ' five of them again (new, open, help, upgrade, write to support), so a fresh strip
            ' shows only those.
            InvisibleToolstripbuttons(False)
            _newToolStripButton.Visible = True
            ' With no serial key, or the value "NA", the upgrade button stays visible but
            ' disabled; UpgradeEnabledDisabled can change this later.
            If (serialKey = "" Or serialKey = "NA") Then
                _UpgradeToolStripButton.Enabled = False
            End If
            ' If anything in the Try throws, the exception is logged and the function ends without
            ' a Return, so the caller gets Nothing.
            Return _toolstrip
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuCommonToolStrip")
        End Try

    End Function

    ''' <summary>
    ''' On clicking of ugrade button in toolstrip
    ''' </summary>
    ''' <remarks>Creation 4</remarks>
    Public Shared Sub Upgrade(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Passes the click straight to the main form's upgrade handler with the original
            ' sender and arguments.
            GlobalVars.EverestMainInst.Upgrade_click(sender, e)
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuUpgrade")
        End Try
    End Sub

    ''' <summary>
    ''' Used to enable or disable upgrade button
    ''' </summary>
    ''' <param name="Enabled">Boolean</param>
    ''' <remarks>Creation 4</remarks>
    Public Shared Sub UpgradeEnabledDisabled(ByVal Enabled As Boolean)
        Try
            ' Works on the button held in the Shared field, so it has effect only after
            ' CommonToolStrip has placed that button on the strip.
            _UpgradeToolStripButton.Enabled = Enabled
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuUpgrade")
        End Try
    End Sub

    ''' <summary>
    ''' Leaves a LightGray button unchanged and resets any other colour to Transparent.
    ''' </summary>
    Private Shared Sub ChangeToolStripBackColor(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim button As System.Windows.Forms.ToolStripButton = CType(sender, System.Windows.Forms.ToolStripButton)
            If (button.BackColor = System.Drawing.Color.LightGray) Then
            Else
                button.BackColor = System.Drawing.Color.Transparent
            End If
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuChangeToolStripBackColor")
        End Try
    End Sub

    ''' <summary>
    ''' Handle on clicking of raptivity button 
    ''' </summary>
    ''' <remarks>Creation 2</remarks>
    Public Shared Sub HandleToolStripClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The direct cast assumes the sender is a ToolStripButton; SetToolstripProperties
            ' attaches this handler only to non-separator items, which it casts the same way.
            Dim button As System.Windows.Forms.ToolStripButton = CType(sender, System.Windows.Forms.ToolStripButton)
            ' White marks the button while its action runs; the action may be a modal dialog, so
            ' the highlight stays until that dialog closes and the colour returns to Transparent.
            button.BackColor = Color.White
            ' sender is typed Object, so ToolTipText is resolved by late binding. Matching depends
            ' on GetString returning exactly "View", "Open", "Publish" or "Settings" for those
            ' buttons; any other text, such as that of Save or Undo, matches no case, and those
            ' buttons rely only on their own handlers.
            Select Case sender.ToolTipText
                Case RaptivityToolstrip.NewToolTip
                    NewInteractivityClick(sender, e)
                Case "View"
                    OpenViewPanel(sender, e)
                Case "Open"
                    OpenInteractivityForm(sender, e)
                Case "Publish"
                    Publish(sender, e)
                Case "Settings"
                    Settings(sender, e)
            End Select
            button.BackColor = Color.Transparent

        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuHandleToolStripClick")
        End Try

    End Sub

    ''' <summary>
    ''' Set properties of Toolstrip
    ''' </summary>
    ''' <param name="toolstrip">ToolStrip control</param>
    ''' <remarks>Creation 2</remarks>
    Private Shared Sub SetToolstripProperties(ByVal toolstrip As System.Windows.Forms.ToolStrip)
        Try
            ' AutoSize is turned off so the explicit width and the panel height of 59 apply; each
            ' button is 58 high so that it fits inside the panel.
            toolstrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
            toolstrip.AutoSize = False
            toolstrip.Width = EverestMain.ToolStripPanel1.Width
            EverestMain.ToolStripPanel1.Height = 59
            EverestMain.ToolStripPanel1.Width = GlobalVars.EverestMainInst.Width
            EverestMain.ToolStripPanel1.Locked = True
            EverestMain.ToolStripPanel1.AutoSize = False

            ' Every non-separator item is cast to ToolStripButton; another item type would throw
            ' here, and the exception would end the rest of this styling, including the final
            ' height, dock and colour settings.
            For Each item In toolstrip.Items
                If Not TypeOf (item) Is System.Windows.Forms.ToolStripSeparator Then
                    Dim toolbutton As System.Windows.Forms.ToolStripButton = CType(item, System.Windows.Forms.ToolStripButton)
                    toolbutton.BackColor = Color.Transparent
                    toolbutton.AutoSize = False
                    toolbutton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
                    toolbutton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                    toolbutton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
                    toolbutton.Height = 58
                    ' The font size is given in pixels, so the label size does not follow the
                    ' system's DPI point scaling.
                    toolbutton.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Regular, GraphicsUnit.Pixel)
                    toolbutton.ForeColor = Color.FromArgb(86, 44, 97)
                    ' Buttons are matched by their localized tooltip text, so the wider 75-pixel
                    ' size applies only when GetString returned exactly these two strings; every
                    ' other button is 66 wide.
                    If toolbutton.ToolTipText = "Save as My Template" Or toolbutton.ToolTipText = "Spell Check" Then
                        toolbutton.Width = 75
                    Else
                        toolbutton.Width = 66
                    End If
                    ' Attached after the handlers in CommonToolStrip, so on a click
                    ' HandleToolStripClick runs after any button-specific handler.
                    AddHandler toolbutton.Click, AddressOf HandleToolStripClick
                End If
            Next

            ' Height is copied from the panel, which was set to 59 above, and the width is taken
            ' from the main form after the panel has been resized to match it.
            toolstrip.Height = EverestMain.ToolStripPanel1.Height
            toolstrip.Width = GlobalVars.EverestMainInst.Width
            toolstrip.Dock = DockStyle.Top
            toolstrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
            toolstrip.BackColor = System.Drawing.Color.Transparent
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuSetToolstripProperties")
        End Try
    End Sub

    ''' <summary>
    ''' Code for handling clicks of menus
    ''' </summary>
    ''' <remarks>Creation 2</remarks>
    Public Shared Sub OpenInteractivityForm(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' An empty recent-interactivity list skips the recent-files dialog and goes straight
            ' to the main form's open handler; otherwise frmOpenInteractivity is shown modally.
            Dim workingList As ArrayList = InteractivityManagerInst.RecentInteractivityPathList
            If workingList.Count = 0 Then
                ' sender is accessed late-bound here, so the colour reset works on whatever
                ' control raised the click.
                With sender
                    .BackColor = Color.Transparent
                End With

                GlobalVars.EverestMainInst.tlbOpen_Click(sender, e)
            Else
                Using openDlg As New frmOpenInteractivity
                    openDlg.showDialog()
                End Using
            End If
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuOpenInteractivityForm")
        End Try
    End Sub

    ''' <summary>
    ''' Code for handling clicks on new raptivity menu
    ''' </summary>
    ''' <remarks>Creation 2</remarks>
    Public Shared Sub NewInteractivityClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The Using block disposes the dialog once ShowDialog returns, so the dialog never
            ' outlives the click.
            Using createInteractivityDlg As New CreateInteractivity
                createInteractivityDlg.showDialog()
            End Using
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuNewInteractivityClick")
        End Try
    End Sub

    ''' <summary>
    ''' Code for handling clicks on view 
    ''' </summary>
    ''' <remarks>Creation 2</remarks>
    Public Shared Sub OpenViewPanel(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' MenuViewForm is shown modally here as a new instance, while CommonToolStrip gives
            ' Utils controls reached through the MenuViewForm type name.
            Using viewDialog As New MenuViewForm
                viewDialog.showDialog()
            End Using
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuOpenViewPanel")
        End Try

    End Sub

    ''' <summary>
    ''' Code for handling mouse over on NewInteractivity 
    ''' </summary>
    ''' <remarks>Creation 2</remarks>
    Public Shared Sub NewInteractivityMouseOver(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Shows the same create dialog as NewInteractivityClick.
            Using createInteractivityDlg As New CreateInteractivity
                createInteractivityDlg.showDialog()
            End Using
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuNewInteractivityMouseOver")
        End Try
    End Sub

    ''' <summary>
    ''' Perform Redo
    ''' </summary>
    ''' <remarks>Creation 1</remarks>
    Public Shared Sub Redo(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Undo and Redo share the same re-hosting steps and differ only in this call, so any
            ' change to the steps below must be made in both.
            REngineCustomization.Utils.gfrmInteractivityEditor.Redo()
            ' The engine sets this flag when the editor form must be hosted again in the main
            ' panel; it is cleared first, so each undo or redo re-hosts at most once.
            If REngineCustomization.Utils.IsGSUndoRedoFlag Then
                REngineCustomization.Utils.IsGSUndoRedoFlag = False
                ' Re-hosting happens only when the panel is empty or holds just the editor, found
                ' by its Name "frmInteractionEditor"; with any other contents the editor is left
                ' where it is.
                If (GlobalVars.EverestMainInst.pnlDCContainer.Controls.Count = 0) Then
                    GlobalVars.EverestMainInst.pnlDCContainer.Controls.Remove(REngineCustomization.Utils.gfrmInteractivityEditor)
                    ' A Form can be added to another control's Controls only after TopLevel is set
                    ' to False; Windows Forms rejects adding a top-level form as a child.
                    REngineCustomization.Utils.gfrmInteractivityEditor.TopLevel = False
                    REngineCustomization.Utils.gfrmInteractivityEditor.Left = 0
                    REngineCustomization.Utils.gfrmInteractivityEditor.Top = 0
                    GlobalVars.EverestMainInst.pnlDCContainer.Controls.Add(REngineCustomization.Utils.gfrmInteractivityEditor)
                    ' The HTML5 flag is copied from the current interactivity each time the editor
                    ' is shown, so the engine's value follows the loaded interactivity.
                    REngineCustomization.Utils.IsHTML5Enabled = GlobalVars.InteractivityInst.IsHTML5Enabled
                    REngineCustomization.Utils.gfrmInteractivityEditor.Show()
                ElseIf GlobalVars.EverestMainInst.pnlDCContainer.Controls.Count = 1 And _
                    GlobalVars.EverestMainInst.pnlDCContainer.Controls(0).Name = "frmInteractionEditor" Then
                    REngineCustomization.Utils.gfrmInteractivityEditor.Left = 0
                    REngineCustomization.Utils.gfrmInteractivityEditor.Top = 0
                    GlobalVars.EverestMainInst.pnlDCContainer.Controls.Remove(REngineCustomization.Utils.gfrmInteractivityEditor)
                    REngineCustomization.Utils.gfrmInteractivityEditor.TopLevel = False
                    GlobalVars.EverestMainInst.pnlDCContainer.Controls.Add(REngineCustomization.Utils.gfrmInteractivityEditor)
                    REngineCustomization.Utils.IsHTML5Enabled = GlobalVars.InteractivityInst.IsHTML5Enabled
                    REngineCustomization.Utils.gfrmInteractivityEditor.Show()
                End If

            End If
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuRedo")
        End Try
    End Sub

    ''' <summary>
    ''' Perform Undo
    ''' </summary>
    ''' <remarks>Creation 1</remarks>
    Public Shared Sub Undo(ByVal sender As Object, ByVal e As EventArgs)
        Try
            REngineCustomization.Utils.gfrmInteractivityEditor.Undo()
            If REngineCustomization.Utils.IsGSUndoRedoFlag Then
                REngineCustomization.Utils.IsGSUndoRedoFlag = False
                If (GlobalVars.EverestMainInst.pnlDCContainer.Controls.Count = 0) Then
                    GlobalVars.EverestMainInst.pnlDCContainer.Controls.Remove(REngineCustomization.Utils.gfrmInteractivityEditor)
                    REngineCustomization.Utils.gfrmInteractivityEditor.TopLevel = False
                    REngineCustomization.Utils.gfrmInteractivityEditor.Left = 0
                    REngineCustomization.Utils.gfrmInteractivityEditor.Top = 0
                    GlobalVars.EverestMainInst.pnlDCContainer.Controls.Add(REngineCustomization.Utils.gfrmInteractivityEditor)
                    REngineCustomization.Utils.IsHTML5Enabled = GlobalVars.InteractivityInst.IsHTML5Enabled
                    REngineCustomization.Utils.gfrmInteractivityEditor.Show()
                ElseIf GlobalVars.EverestMainInst.pnlDCContainer.Controls.Count = 1 And _
                    GlobalVars.EverestMainInst.pnlDCContainer.Controls(0).Name = "frmInteractionEditor" Then
                    REngineCustomization.Utils.gfrmInteractivityEditor.Left = 0
                    REngineCustomization.Utils.gfrmInteractivityEditor.Top = 0
                    GlobalVars.EverestMainInst.pnlDCContainer.Controls.Remove(REngineCustomization.Utils.gfrmInteractivityEditor)
                    REngineCustomization.Utils.gfrmInteractivityEditor.TopLevel = False
                    GlobalVars.EverestMainInst.pnlDCContainer.Controls.Add(REngineCustomization.Utils.gfrmInteractivityEditor)
                    REngineCustomization.Utils.IsHTML5Enabled = GlobalVars.InteractivityInst.IsHTML5Enabled
                    REngineCustomization.Utils.gfrmInteractivityEditor.Show()
                End If
            End If
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuUndo")
        End Try
    End Sub

    ''' <summary>
    ''' Code for handling clicks on save 
    ''' </summary>
    ''' <remarks>Creation 2</remarks>
    Public Shared Sub Save(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The editor writes its XML before the interactivity is saved, so the saved command
            ' sees the editor's current content.
            REngineCustomization.Utils.gfrmInteractivityEditor.tvwInputTree.Focus()
            REngineCustomization.Utils.gfrmInteractivityEditor.InteractionInterfaceObject.SaveXMLEventHandler(sender, e)
            If Not GlobalVars.InteractivityInst Is Nothing Then
                ' A status of 0 routes to "SaveAsInteractivity", which is the command SaveAs also
                ' issues; any other status saves in place through "SaveInteractivity".
                If GlobalVars.InteractivityInst.InteractivityStatus = 0 Then
                    GlobalVars.ApplicationControllerInst.ExecuteCommand("SaveAsInteractivity")
                Else
                    GlobalVars.ApplicationControllerInst.ExecuteCommand("SaveInteractivity")
                End If
            End If

            Cursor.Current = Cursors.WaitCursor
            ' These Utils flags are set the same way in SaveAs. They are set only after the save
            ' commands return, and they are skipped if an exception occurs earlier.
            REngineCustomization.Utils.SavedImClose = "6"
            REngineCustomization.Utils.SaveFlag = "yes"
            REngineCustomization.Utils.ClearUnusedFiles()
            REngineCustomization.Utils.BlankTemplate = False
            REngineCustomization.Utils.gfrmInteractivityEditor.RefreshInteraction()

            Cursor.Current = Cursors.Arrow
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuSave")
        Finally
            ' The Finally block restores the arrow cursor even when an exception is logged part
            ' way through the save.
            Cursor.Current = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Code for handling clicks on publish 
    ''' </summary>
    ''' <remarks>Creation 2</remarks>
    Public Shared Sub Publish(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Both publish-menu flags are cleared before publishing, so the publish step starts
            ' with neither option preselected.
            Utils.FlashPublishMenu = False
            Utils.HTML5PublishMenu = False
            GlobalVars.MenuToolbarViewInst.Publish()
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuPublish")
        End Try

    End Sub

    ''' <summary>
    ''' Code for handling clicks on save as 
    ''' </summary>
    ''' <remarks>Creation 2</remarks>
    Public Shared Sub SaveAs(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Unlike Save, this does not first ask the editor to write its XML; it leaves that
            ' work to SaveAsInteractivity and then sets the same two saved flags.
            GlobalVars.MenuToolbarViewInst.SaveAsInteractivity()
            REngineCustomization.Utils.SavedImClose = "6"
            REngineCustomization.Utils.SaveFlag = "yes"

        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuSaveAs")
        End Try
    End Sub

    ''' <summary>
    ''' Code for handling clicks on open
    ''' </summary>
    ''' <remarks>Creation 2</remarks>
    Public Shared Sub Open(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Not wired to any button here; the Open button reaches the main form only through
            ' HandleToolStripClick and OpenInteractivityForm.
            GlobalVars.EverestMainInst.tlbOpen_Click(sender, e)
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuOpen")
        End Try
    End Sub

    ''' <summary>
    ''' Code for handling clicks on saveas My Example
    ''' </summary>
    ''' <remarks>Creation 2</remarks>
    Public Shared Sub SetAsMyExample(ByVal sender As Object, ByVal e As EventArgs)
        Try
            REngineCustomization.Utils.gfrmInteractivityEditor.InteractionInterfaceObject.SaveToMyExamples(sender, e)
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuSetAsMyExample")
        End Try
    End Sub

    ''' <summary>
    ''' Code for handling clicks on Spell Check
    ''' </summary>
    ''' <remarks>Creation 3</remarks>
    Public Shared Sub SpellCheck(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The editor's current cursor is stored in the Shared oldCursor before the spell check
            ' runs, so that value is available while SpellCheck changes the cursor.
            REngineCustomization.frmInteractionEditor.oldCursor = REngineCustomization.Utils.gfrmInteractivityEditor.Cursor
            REngineCustomization.Utils.gfrmInteractivityEditor.SpellCheck()
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuSpellCheck")
        End Try
    End Sub

    ''' <summary>
    ''' Code for handling clicks on WriteToSupport
    ''' </summary>
    ''' <remarks>Creation 1</remarks>
    Public Shared Sub writeToSupport(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Passes the click to the main form's write-to-support menu handler.
            GlobalVars.EverestMainInst.mnuWriteToSupport_Click(sender, e)
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuwriteToSupport")
        End Try
    End Sub

    ''' <summary>
    ''' Code for handling clicks on settings 
    ''' </summary>
    ''' <remarks>Creation 2</remarks>
    Public Shared Sub Settings(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Each click shows a new SettingsView modally, and the Using block disposes it after
            ' it closes.
            Using settingsDlg As New SettingsView
                settingsDlg.showDialog()
            End Using
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuSettings")
        End Try

    End Sub

    ''' <summary>
    ''' Code for handling clicks on help
    ''' </summary>
    ''' <remarks>Creation 2</remarks>
    Public Shared Sub Help(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Help on the toolbar opens the same help index as the main form's context-index menu
            ' item.
            GlobalVars.EverestMainInst.mnuContextIndex_Click(sender, e)
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuHelp")
        End Try
    End Sub

    ''' <summary>
    ''' Make buttons invisible
    ''' </summary>
    ''' <param name="Flag">Boolean</param>
    ''' <remarks>Creation 2</remarks>
    Public Shared Sub InvisibleToolstripbuttons(ByVal Flag As Boolean)
        Try
            ' Applies Flag to every item on the shared strip, separators included, and then always
            ' shows the five buttons below, so Flag affects only the remaining editor buttons and
            ' separators.
            For Each item In _toolstrip.Items
                If Not TypeOf (item) Is System.Windows.Forms.ToolStripSeparator Then
                    Dim toolbutton As System.Windows.Forms.ToolStripButton = CType(item, System.Windows.Forms.ToolStripButton)
                    toolbutton.Visible = Flag
                Else
                    Dim toolseparator As System.Windows.Forms.ToolStripSeparator = CType(item, System.Windows.Forms.ToolStripSeparator)
                    toolseparator.Visible = Flag
                End If
            Next
            ' These five stay visible even when Flag is False, so the strip never lacks its New,
            ' Open, Help, Upgrade and Write to Support buttons.
            _newToolStripButton.Visible = True
            _openToolStripButton.Visible = True
            _Help.Visible = True
            _UpgradeToolStripButton.Visible = True
            _writeToSupportButton.Visible = True
        Catch ex As Exception
            LogException(ex, "RaptivityToolstripMenuInvisibleToolstripbuttons")
        End Try
    End Sub
End Class
