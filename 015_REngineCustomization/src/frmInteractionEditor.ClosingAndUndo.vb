' Handles closing, zooming, panel switching and undo/redo for the interaction editor form. The
' form's shared fields steer the flow: SavedImClose and SaveFlag decide how a close is answered,
' and lbDllBackUpFilePath points to the backup used when changes are discarded. UndoStack and
' RedoStack hold command objects, and each method that changes them also updates the matching
' toolbar and tool-strip buttons. The size handlers resize the player control and its panels, then
' push the new dimensions into InteractionObject and the settings form.
#Region " Imports "
Imports REngineChabby
Imports REngineInteractionManager
Imports System.IO
Imports REngineCustomization.Utils
Imports System.Drawing

Imports REngineSpellChecker
Imports System.Runtime.InteropServices
Imports REnginePermitManager
Imports FusionExceptionHandler
#End Region

Partial Public Class frmInteractionEditor
    Inherits System.Windows.Forms.Form
#Region "Declarations"

#Region "Friend"

#End Region

#Region "Public"

#End Region

#Region "Private"

#End Region

#End Region

#Region "Properties"

#End Region

#Region "Constants"

#End Region

#Region "Functions, Subs, Delegates"

#Region "Flash Hotspot Settings Form Handlers"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Deletes from pObjParamter Flash Hotspots
    ''' </summary>
    ''' 
    ''' <param name="pObjParamter">An instance of the Parameter</param>
    ''' <param name="pstrHotspotName">Hotspot Name</param>
    ''' <param name="pintIndex">Index of the Hotspot in the parameter</param>
    ''' <returns>True if the Hotspot was deleted else false</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Function DeleteFlashHotspot(ByVal pObjParamter As InputParameter, ByVal pstrHotspotName As String, ByVal pintIndex As Integer) As Boolean
        ' Succeeds only if the interaction interface reports the hotspot was removed. Any
        ' exception is logged and the function then returns the default False.
        Try
            If InteractionInterfaceObject.DeleteFlashHotspot(pObjParamter, pstrHotspotName, pintIndex, Me) Then
                ' Both histories are emptied after a deletion, so no recorded step can be replayed
                ' against the changed parameter.
                UndoStack.DeleteStack()
                RedoStack.DeleteStack()
                ' Toolbar items 0 and 1 are the undo and redo buttons, as Undo and Redo use them.
                ' They are disabled together with the tool-strip copies.
                tlbMain.Items(0).Enabled = False
                tlbMain.Items(1).Enabled = False
                UndoToolstripButton.Enabled = False
                RedoToolstripButton.Enabled = False
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.DeleteFlashHotspot")
        End Try
    End Function
#End Region

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This event is to Check if the file is Saved or Not. If User Click on
    '''                  The Saved Button within the PACE Editor then SaveXML() Event is Fired.
    ''' </summary>
    ''' 
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' 
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    '''' <summary>
    '''' Event is to Check if the file is Saved or Not. If User Click on The Saved Button within the PACE Editor then SaveXML() Event is Fired.
    '''' </summary>
    '''' <param name="sender">object to send</param>
    '''' <param name="e">Click event of saved button</param>
    '''' <remarks></remarks>
    Private Sub frmInteractionEditor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim dr As String
        ' The temporary folder under the all-users application data path is where the backup is
        ' copied as trial.dll when changes are discarded.
        Dim strTempDialogFolder As String = AllUsersApplicationDataPath & "\" & INIManager.ApplicationName & "\Interactivities\temp"
        Dim strTempGSFolder As String = Path.GetDirectoryName(strTempDialogFolder) & "\gsfiles"
        Dim strDllbackupFilepth As String = lbDllBackUpFilePath
        Try
            axFlshInteraction.Focus()
            Dim tempValue As String = SavedImClose
            ' While global settings are applied, a global-settings undo/redo runs, the
            ' right-to-left check is active, or an XML import is under way, the close goes ahead
            ' with no prompt and no save.
            If ApplyGlobalSettings = True Or IsGSUndoRedo = True Or RtoLFlagCheck = True Or IsXmlImport = True Then
                Exit Sub
            End If
            ' A SavedImClose of zero means no answer has been recorded yet, so the user is asked
            ' with a Yes/No/Cancel message box. Otherwise the answer already stored in SaveFlag
            ' from the save form is reused.
            If tempValue = 0 Then
                dr = MsgBox(GetString(154), 35, GetString(101))
            Else
                dr = SaveFlag 'This flag holds the value from the form frmsave, which asks you to save.
            End If
            ' Each case accepts both the text answer from the save form and the numeric
            ' MsgBoxResult from the message box: 6 is Yes, 2 is Cancel and 7 is No.
            Select Case dr
                Case "yes", "6"
                    ' On Yes, the interaction is saved first. The temporary folder is removed
                    ' recursively only after the save has used it.
                    InteractionInterfaceObject.SaveXMLEventHandler(sender, e)
                    If IO.Directory.Exists(mstrTempFolderPath) = True Then
                        IO.Directory.Delete(mstrTempFolderPath, True)
                    End If
                    BlankTemplate = False
                    ' SavedImClose is set to "6" so that a later pass through this handler takes
                    ' the stored answer instead of asking again.
                    SavedImClose = "6"
                Case "cancel", "2"
                    ' Setting Cancel keeps the form open. Resetting SavedImClose to "0" makes the
                    ' next close attempt ask the user again.
                    e.Cancel = True
                    SavedImClose = "0"
                Case "no", "7"
                    SavedImClose = "7"
                    rtolNoFlag = True
                    NoFlag = True
                    ' On No, unsaved edits are discarded by reloading the interaction from the
                    ' backup file and saving that state. This is skipped when checkBlankClick is
                    ' set or no backup path was recorded.
                    If checkBlankClick = False Then
                        If Not String.IsNullOrEmpty(strDllbackupFilepth) Then
                            If IO.Directory.Exists(strTempDialogFolder) = False Then
                                IO.Directory.CreateDirectory(strTempDialogFolder)
                            End If
                            ' The backup is copied over any earlier trial.dll, so a leftover file
                            ' from an earlier close cannot be loaded by mistake.
                            File.Copy(strDllbackupFilepth, strTempDialogFolder + "\trial.dll", True)
                            If InteractionObject IsNot Nothing Then
                                ' PopulateFromIDXML reloads the interaction from the copied
                                ' backup, and the save that follows writes the restored state out.
                                InteractionObject.PopulateFromIDXML(True, strTempDialogFolder + "\trial.dll")
                                InteractionInterfaceObject.SaveXMLEventHandler(sender, e)
                                ' The backup path is cleared and rtolNoFlag is reset only when a
                                ' reload actually took place. Without InteractionObject, both
                                ' flags stay as set above.
                                lbDllBackUpFilePath = String.Empty
                                rtolNoFlag = False
                            End If
                        End If
                    End If
                    BlankTemplate = False
                    ' Failures while removing trial.dll are ignored so that the close is not
                    ' interrupted.
                    Try
                        If File.Exists(strTempDialogFolder + "\trial.dll") Then
                            File.Delete(strTempDialogFolder + "\trial.dll")
                        End If

                    Catch ex4 As Exception
                    End Try


            End Select
        Catch ex As Exception
            ' An exception logged here leaves e.Cancel unchanged, so the form still closes unless
            ' Cancel had already been set.
            LogException(ex, "frmInteractionEditor.vb.frmInteractionEditor_Closing")
        End Try
    End Sub

    ''EF-701 Key Sem and Testview closable from Everest
    Public Sub CloseFromEverest(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dr As String
        Dim strTempDialogFolder As String = AllUsersApplicationDataPath & "\" & INIManager.ApplicationName & "\Interactivities\temp"
        Dim strTempGSFolder As String = Path.GetDirectoryName(strTempDialogFolder) & "\gsfiles"
        Dim strDllbackupFilepth As String = lbDllBackUpFilePath
        Try
            axFlshInteraction.Focus()
            ' The answer always comes from SaveFlag and never from a prompt. Only the lowercase
            ' words "yes", "cancel" and "no" are matched, so numeric answers do nothing here.
            dr = SaveFlag 'This flag holds the value from the form frmsave, which asks you to save.
            Select Case dr
                Case "yes"
                    InteractionInterfaceObject.SaveXMLEventHandler(sender, e)
                    BlankTemplate = False
                    SavedImClose = "6"
                ' The handler receives plain EventArgs, so Cancel cannot stop the close. It only
                ' records "2" in SavedImClose for the caller to read.
                Case "cancel"
                    SavedImClose = "2"
                ' Follows the same restore-from-backup path as the No branch of the Closing
                ' handler. The Yes branch here leaves the temporary folder in place.
                Case "no"
                    rtolNoFlag = True
                    NoFlag = True
                    SavedImClose = "7"
                    If checkBlankClick = False Then
                        If Not String.IsNullOrEmpty(strDllbackupFilepth) Then
                            If IO.Directory.Exists(strTempDialogFolder) = False Then
                                IO.Directory.CreateDirectory(strTempDialogFolder)
                            End If
                            File.Copy(strDllbackupFilepth, strTempDialogFolder + "\trial.dll", True)
                            If InteractionObject IsNot Nothing Then
                                InteractionObject.PopulateFromIDXML(True, strTempDialogFolder + "\trial.dll")
                                InteractionInterfaceObject.SaveXMLEventHandler(sender, e)
                                lbDllBackUpFilePath = String.Empty
                                rtolNoFlag = False
                            End If
                        End If
                    End If
                    BlankTemplate = False
                    Try
                        If File.Exists(strTempDialogFolder + "\trial.dll") Then
                            File.Delete(strTempDialogFolder + "\trial.dll")
                        End If

                    Catch ex4 As Exception
                    End Try

            End Select
            axFlshInteraction.Focus()
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.CloseFromEverest")
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Event is Fired When The Changed The View size Zoom value
    ''' </summary>
    ''' 
    ''' <param name="sender">object to send</param>
    ''' <param name="e">Selected Index Changed event of combobox</param>
    ''' 
    ''' <remarks></remarks>
    ''' 
    ''' -----------------------------------------------------------------------------
    Private Sub cmbPercent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPercent.SelectedIndexChanged
        Try
            ' Only the listed percentages are handled, and any other text leaves the control
            ' unchanged. Every size except 50% is 780 by 500 scaled by the percentage; for
            ' example, 150% gives 780 × 1.5 = 1170 and 500 × 1.5 = 750.
            Select Case cmbPercent.Text
                Case "50%"
                    axFlshInteraction.Width = 400
                    axFlshInteraction.Height = 300
                    ' At 50% the control is also moved 90 pixels to the right, while every other
                    ' zoom level puts it back at the left edge.
                    axFlshInteraction.Left = 90
                    axFlshInteraction.Refresh()
                Case "75%"
                    axFlshInteraction.Width = 585
                    axFlshInteraction.Height = 375
                    axFlshInteraction.Left = 0
                    axFlshInteraction.Refresh()
                Case "100%"
                    axFlshInteraction.Width = 780
                    axFlshInteraction.Height = 500
                    axFlshInteraction.Left = 0
                    axFlshInteraction.Refresh()
                Case "150%"
                    axFlshInteraction.Width = 1170
                    axFlshInteraction.Height = 750
                    axFlshInteraction.Left = 0
                    axFlshInteraction.Refresh()
                Case "200%"
                    axFlshInteraction.Width = 1560
                    axFlshInteraction.Height = 1000
                    axFlshInteraction.Left = 0
                    axFlshInteraction.Refresh()
                Case "250%"
                    axFlshInteraction.Width = 1950
                    axFlshInteraction.Height = 1250
                    axFlshInteraction.Left = 0
                    axFlshInteraction.Refresh()
                Case "400%"
                    axFlshInteraction.Width = 3120
                    axFlshInteraction.Height = 2000
                    axFlshInteraction.Left = 0
                    axFlshInteraction.Refresh()
            End Select
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.cmbPercent_SelectedIndexChanged")
        End Try

    End Sub

#Region "Delegates"

#Region "Creators and Property Sheet Initializers"

#Region "General Interaction Members"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Shows the panel that holds the customizable control of the given parameter.
    ''' </summary>
    ''' 
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Function ShowParameter(ByVal pstrParameterName As String) As Boolean
        Dim ctrlCustomizableControl As Control
        Dim ctrlPanel As Control

        Try
            Try
                ' A missing name makes the collection lookup throw. That error is swallowed on
                ' purpose, so the control stays Nothing and the method does nothing.
                ctrlCustomizableControl = mcolInPlaceCustomization(pstrParameterName)
            Catch ex As Exception

            End Try

            If Not ctrlCustomizableControl Is Nothing Then
                ctrlPanel = ctrlCustomizableControl.Parent
                ' The control may sit directly on its panel or one container deeper, so at most
                ' one extra parent is climbed to find a Panel.
                If Not TypeOf ctrlPanel Is Panel Then
                    ctrlPanel = ctrlPanel.Parent
                End If

                If Not ctrlPanel Is Nothing Then

                    ' Only one parameter panel is visible at a time, so the panel shown before is
                    ' hidden before the new one takes its place.
                    If Not mCtrlCurrentPanel Is Nothing Then
                        mCtrlCurrentPanel.Visible = False
                    End If
                    mCtrlCurrentPanel = ctrlPanel


                    mCtrlCurrentPanel.AutoScroll = True
                    ' The scroll position is reset so that each panel opens at its top-left
                    ' corner.
                    mCtrlCurrentPanel.AutoScrollPosition = New Point(0, 0)

                    mCtrlCurrentPanel.Visible = True

                    ' The tree node selected before is remembered, and then the tree is moved to
                    ' the node stored in the panel's Tag. This keeps the tree in step with the
                    ' panel on screen.
                    mCtrlPreviousSelectedTreeNode = tvwInputTree.SelectedNode
                    tvwInputTree.SelectedNode = mCtrlCurrentPanel.Tag

                    ctrlCustomizableControl.Focus()
                End If
            End If
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.ShowParameter")
        End Try
    End Function

    Public Function ShowMessage(ByVal pstrArguments As String) As Boolean
        Dim lstrArguments() As String

        Try
            ' The argument is a comma-separated list made of a keyword and a value. Only the first
            ' two parts are read, so any text after a second comma is dropped.
            lstrArguments = Split(pstrArguments, ",")

            Select Case UCase(lstrArguments(0))
                Case "DELETE"
                    ' Picks singular or plural wording. For example, "DELETE,3" shows
                    ' GetString(140) followed by " 3 objects required.", while "DELETE,1" ends
                    ' with " object required.".
                    If CType(lstrArguments(1), Integer) > 1 Then
                        MsgBox(GetString(140) & " " & lstrArguments(1) & " objects required.", MsgBoxStyle.Information, GetString(101))
                    Else
                        MsgBox(GetString(140) & " " & lstrArguments(1) & " object required.", MsgBoxStyle.Information, GetString(101))
                    End If
                Case "CREATE"
                    MsgBox(GetString(141) & " " & lstrArguments(1) & " objects.", MsgBoxStyle.Information, GetString(101))

                Case "MESSAGE"
                    ' An argument with no second part throws an index error here, which is logged
                    ' and shows no message.
                    MsgBox(lstrArguments(1), MsgBoxStyle.Information, GetString(101))
            End Select
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.ShowMessage")
        End Try
    End Function
#End Region

#End Region

#Region "Event Handlers"

    Private Sub tblFullscreen_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs)
        ' A pushed button hides the left panel and enlarges the preview to 776 by 504, with the
        ' player control 772 by 500 inside it. Releasing the button restores the side-by-side
        ' layout.
        If e.Button.Pushed Then
            LeftPanel.Visible = False
            PreviewPanel.BringToFront()
            PreviewPanel.Left = 8
            PreviewPanel.Top = 32
            PreviewPanel.Width = 776
            PreviewPanel.Height = 504
            axFlshInteraction.Left = 2
            axFlshInteraction.Top = 2
            axFlshInteraction.Width = 772
            axFlshInteraction.Height = 500
            cmdInteractivityEditor.Left = 8
            cmdInteractivityPreview.Left = 136
            axFlshInteraction.Refresh()

        Else
            LeftPanel.Visible = True
            PreviewPanel.BringToFront()
            axFlshInteraction.Left = 1
            axFlshInteraction.Top = 1
            axFlshInteraction.Width = 564
            axFlshInteraction.Height = 300
            PreviewPanel.Left = 216
            PreviewPanel.Top = 32
            PreviewPanel.Width = 568
            PreviewPanel.Height = 304
            cmdInteractivityEditor.Left = 216
            cmdInteractivityPreview.Left = 340
            axFlshInteraction.Refresh()
        End If
    End Sub

    Private Sub tabEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabEditor.Click
        Try
            ' Each tab has a "_dis" twin that stands in for it while it is inactive. Clicking
            ' either twin shows the editor tab and the inactive Quick View twin, and the HTML5
            ' preview tab follows IsHTML5Enabled.
            tabEditor.Visible = True
            tabEditor_dis.Visible = False
            tabQuickview.Visible = False
            tabQuickview_dis.Visible = True
            If IsHTML5Enabled Then
                tabHTML5_Preview.Visible = True
            Else
                tabHTML5_Preview.Visible = False
            End If
            ' The web browser page is reset on every tab switch, whether or not the HTML5 preview
            ' was opened.
            ResetWebBrowser() 'SP-2410 in case of  user has not viewed in HTML5 format in quick view HTML5 tab then set webbrowser page
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.tabEditor_Click")
        End Try
    End Sub

    Private Sub tabEditor_dis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabEditor_dis.Click
        Try
            tabEditor.Visible = True
            tabEditor_dis.Visible = False
            tabQuickview.Visible = False
            tabQuickview_dis.Visible = True
            If IsHTML5Enabled Then
                tabHTML5_Preview.Visible = True
            Else
                tabHTML5_Preview.Visible = False
            End If
            ResetWebBrowser()
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.tabEditor_dis_Click")
        End Try
    End Sub
    Private Sub tabQuickview_dis_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabQuickview_dis.Click
        Try
            ' These handlers mirror the editor tab handlers, but they make Quick View the active
            ' tab and show the inactive editor twin.
            tabEditor.Visible = False
            tabEditor_dis.Visible = True
            tabQuickview.Visible = True
            tabQuickview_dis.Visible = False
            If IsHTML5Enabled Then
                tabHTML5_Preview.Visible = True
            Else
                tabHTML5_Preview.Visible = False
            End If
            ResetWebBrowser()
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.tabQuickview_dis_Click")
        End Try
    End Sub

    Private Sub tabQuickview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabQuickview.Click
        Try
            tabEditor.Visible = False
            tabEditor_dis.Visible = True
            tabQuickview.Visible = True
            tabQuickview_dis.Visible = False
            If IsHTML5Enabled Then
                tabHTML5_Preview.Visible = True
            Else
                tabHTML5_Preview.Visible = False
            End If
            ResetWebBrowser()
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.tabQuickview_Click")
        End Try
    End Sub
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click, cmdHelp_MouseOver.Click
        ' Sets the help keyword for this form and opens the same topic from the help file named by
        ' the help provider.
        hlpEditor.SetHelpKeyword(Me, "html/Detailed Customization .htm")
        Help.ShowHelp(Me, hlpEditor.HelpNamespace, HelpNavigator.Topic, "html/Detailed Customization .htm")
    End Sub
    Private Sub TxtHTMLStoryBoard_onkeydown(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
#End Region

#Region "Undo-Redo Functions"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Event is Fired General undo button in presennt editor.
    ''' </summary>
    ''' 
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Function Undo()
        Try


            ' A pending text edit is first turned into a committed command. Its current value is
            ' captured as NewValue, it is pushed onto the undo stack, and the redo history is
            ' cleared, because a new change ends any redo path.
            If mblnChangedFlag AndAlso gObjTextChangeObject IsNot Nothing Then
                If TypeOf gObjTextChangeObject.TargetObject Is Attribute Then
                    ' NewValue is read from the target object as it stands now: AttributeValue for
                    ' an Attribute, PValue for an InputParameter. Other target types keep whatever
                    ' NewValue they had.
                    gObjTextChangeObject.NewValue = CType(gObjTextChangeObject.TargetObject, Attribute).AttributeValue
                ElseIf TypeOf gObjTextChangeObject.TargetObject Is InputParameter Then
                    gObjTextChangeObject.NewValue = CType(gObjTextChangeObject.TargetObject, InputParameter).PValue
                End If
                UndoStack.Push(gObjTextChangeObject)
                RedoStack.DeleteStack()
                tlbMain.Items(0).Enabled = True
                tlbMain.Items(1).Enabled = False
                UndoToolstripButton.Enabled = True
                RedoToolstripButton.Enabled = False

                'texttemp change
                Dim objcmdNew As TextChangeCommand
                ' A fresh tracking command for the same target and original value replaces the
                ' committed one, so later typing is recorded separately from the edit just pushed.
                objcmdNew = New TextChangeCommand

                objcmdNew.TargetObject = gObjTextChangeObject.TargetObject
                objcmdNew.OriginalValue = gObjTextChangeObject.OriginalValue
                gObjTextChangeObject = Nothing
                gObjTextChangeObject = objcmdNew
            End If
            'texttemp change
            If Not UndoStack.IsStackEmpty Then
                Dim objCmd

                ' The top command moves to the redo stack before its Undo runs. When a pending
                ' edit was just committed, that edit is the one undone.
                objCmd = UndoStack.Pop
                RedoStack.Push(objCmd)
                objCmd.Undo()
                Try
                    ' Errors from the toolbar item are ignored, so the tool-strip redo button is
                    ' still enabled.
                    tlbMain.Items(1).Enabled = True
                Catch ex As Exception
                End Try

                RedoToolstripButton.Enabled = True
                ' The undo buttons are disabled only once the last command has been undone.
                If UndoStack.IsStackEmpty Then
                    Try
                        tlbMain.Items(0).Enabled = False
                    Catch ex As Exception
                    End Try
                    UndoToolstripButton.Enabled = False
                End If
            End If
            ' The function has no declared type and always returns Nothing, even after an error.
            Return Nothing
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.Undo")
            Return Nothing
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Event is Fired General redo button in presennt editor.
    ''' </summary>
    ''' 
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' 
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Public Function Redo()
        Try


            If Not RedoStack.IsStackEmpty Then
                Dim objCmd
                objCmd = RedoStack.Pop
                ' The command goes back onto the undo stack before its Redo runs. The two stacks
                ' together always hold every recorded command exactly once.
                UndoStack.Push(objCmd)

                objCmd.Redo()

                tlbMain.Items(0).Enabled = True

                UndoToolstripButton.Enabled = True
                ' The redo buttons are disabled only when nothing is left to redo. The undo
                ' buttons are always enabled after a redo.
                If RedoStack.IsStackEmpty Then

                    tlbMain.Items(1).Enabled = False

                    RedoToolstripButton.Enabled = False
                End If
            End If

            Return Nothing
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.Redo")
            Return Nothing
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Presents the settings form with the current view size and applies the target size when it is confirmed.
    ''' </summary>
    ''' 
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Function ShowSettingsForm()
        Dim ViewSize1 As String
        Try
            If Not IsNothing(objfrmIMSettings) Then
                ' The label is expected to look like "(715 X 500 px)" or similar. Splitting on "X"
                ' and dropping the first character gives "715" for the width.
                objfrmIMSettings.txtViewWidth.Text = lblViewSize.Text.Split("X")(0).Substring(1).Trim()
                ' The part after "X", here " 500 px)", is cut at ")" and trimmed. The result is
                ' what gets stored as the height text.
                ViewSize1 = lblViewSize.Text.Split("X")(1)
                objfrmIMSettings.txtViewHeight.Text = ViewSize1.Split(")")(0).Trim()
                ' The dialog is opened only when the settings form already exists. Nothing is
                ' applied unless it returns OK.
                objfrmIMSettings.SettingsChanged = True
                If objfrmIMSettings.ShowDialog() = DialogResult.OK Then
                    'Webpath Change 
                    InteractionObject.IsDefaultView = False
                    mnuTargetSize.Checked = True
                    mnuDefaultSize.Checked = False
                    mnuFitToScreen.Checked = False
                    FitFlashToStage(False)
                    SetSize(False)
                    'Webpath Change
                End If
            End If

        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.ShowLocaleForm")
        End Try
    End Function
#End Region

    Public Sub mnuDefaultSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDefaultSize.Click
        Try
            ' Switching to the default view sets the player control to the interaction's own width
            ' and height, and resets the settings form to 715 by 500.
            InteractionObject.IsDefaultView = True
            FittoViewRadioButton.Checked = False
            DefaultViewRadioButton.Checked = True
            FlashPanel.AutoScroll = False
            FitFlashToStage(True)
            SetSize(True)
            If Not IsNothing(objfrmIMSettings) Then
                objfrmIMSettings.ViewHeight = 500
                objfrmIMSettings.ViewWidth = 715
            End If
            axFlshInteraction.Height = InteractionObject.swfHeight
            axFlshInteraction.Width = InteractionObject.swfWidth
            ' The panel is 25 pixels larger than the content in each direction, leaving room for
            ' scroll bars.
            FlashPanel.Height = InteractionObject.swfHeight + 25
            FlashPanel.Width = InteractionObject.swfWidth + 25
            Dim lintTemp As Integer
            axFlshInteraction.Top = 6
            axFlshInteraction.Left = 6
            FlashPanel.AutoScroll = True
            ' Trims the panel when its bottom edge comes within 30 pixels of
            ' FlashPanelHeightLimit. For example, with swfHeight 500 and Top 10, the bottom is
            ' 535; with a limit of 560 that is at least 530, so the height becomes 480.
            If FlashPanel.Height + FlashPanel.Top >= FlashPanelHeightLimit - 30 Then
                FlashPanel.Height = InteractionObject.swfHeight - 20
            End If

            ' The interaction's stored size is synchronised with the control before
            ' RefreshInteraction redraws it.
            InteractionObject.Width = axFlshInteraction.Width
            InteractionObject.Height = axFlshInteraction.Height
            RefreshInteraction()
            pnlZoomInfo.Left = axFlshInteraction.Width - pnlZoomInfo.Width
            pnlZoomInfo.Top = axFlshInteraction.Height + 2
            lblPercentage.BringToFront()
            lintTemp = 0
            ' The default view is always shown as 100%. The string is converted to the integer 100
            ' before being shown with a percent sign.
            lintTemp = "100"
            lblPercentage.Text = lintTemp & "%"
            lblDimensions.Text = "(" & axFlshInteraction.Width & " X " & axFlshInteraction.Height & " px)"

            ' The splitter follows the customization alignment. For "Right" it sits 25 pixels past
            ' the panel; for "Left" it leaves the panel plus 35 pixels on the right side. Any
            ' other value leaves the splitter where it is.
            If DCAlignment = "Right" Then
                SplitContainer1.SplitterDistance = FlashPanel.Width + 25
            ElseIf DCAlignment = "Left" Then
                SplitContainer1.SplitterDistance = SplitContainer1.Width - FlashPanel.Width - 35
            End If

        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.mnuDefaultSize_Click")
        End Try
    End Sub

    Private Sub mnuTargetSize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTargetSize.Click
        Try
            'Webpath Change 
            InteractionObject.IsDefaultView = False
            ' Only one of the three size menu items stays checked. FitFlashToStage and SetSize are
            ' called with False to apply the target size instead of the default one.
            mnuTargetSize.Checked = True
            mnuDefaultSize.Checked = False
            mnuFitToScreen.Checked = False
            FitFlashToStage(False)
            SetSize(False)
            If Not IsNothing(objfrmIMSettings) Then
                ' The settings form records MainPanel's current size as the target view, so the
                ' next time the dialog opens it starts from that size.
                objfrmIMSettings.ViewHeight = MainPanel.Height
                objfrmIMSettings.ViewWidth = MainPanel.Width
            End If
            'Webpath Change
        Catch ex As Exception
            LogException(ex, "frmInteractionEditor.vb.mnuTargetSize_Click")
        End Try
    End Sub

#End Region

#End Region

End Class
