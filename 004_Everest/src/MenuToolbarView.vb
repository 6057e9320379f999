' Turns main-window menu and toolbar actions into named commands on the global
' ApplicationControllerInst and into direct changes to EverestMainInst's menus and panels.
' NewInteractivity, OpenInteractivity and OpenMyRaptivityExplorer first check whether the open
' editor form has unsaved changes and ask the user whether to save it, with InteractivityStatus 0
' sending that save through Save As. The answer is left in the shared cancelFlag, SaveFlag and
' SavedImClose. OpenFromRecent reuses OpenInteractivity with prmDoOpen False to run only that
' prompt, then loads the path held in SeletedInteractivity. The dialog path of OpenInteractivity
' reads the chosen XML file and either loads it directly or, for a file without an eVersion
' attribute, runs an external converter first. Most methods catch every exception and pass it to
' LogException under the method's name.
Imports REngineCustomization.Utils
Imports InteractivityManager

Public Class MenuToolbarView
    Private Const CLASSNAME As String = "MenuToolbarView"
    ''' <summary>
    ''' The three constants are the Visual Basic MsgBoxResult values for Yes (6), No (7) and Cancel
    ''' (2), kept as strings. Select Case converts them to compare with the integer MsgBox returns,
    ''' and SavedImClose stores them as text.
    ''' </summary>
    Private Const CONST_YES As String = "6"
    Private Const CONST_NO As String = "7"
    Private Const CONST_CANCEL As String = "2"
    ''' <summary>
    ''' Path of the interactivity to open, with backslash separators when it comes from the open
    ''' dialog. OpenFromRecent reads it without setting it, so a caller must assign
    ''' SeletedInteractivity before calling that method.
    ''' </summary>
    Private _SeletedInteractivity As String
    Private _objEncDecLayer As FusionCryptoLayer.FusionCryptography

    Public Property SeletedInteractivity() As String
        Get
            Return _SeletedInteractivity
        End Get
        Set(ByVal Value As String)
            _SeletedInteractivity = Value
        End Set
    End Property

    ''' <summary>
    ''' Call from Toolkit Menu/or Toolbar.Hides Raptivity My Raptivity menu.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function HideMyRaptivityMenu()
        Try
            ' Hiding only sets Visible on the menu item, and no method in this class shows it
            ' again.
            EverestMainInst.mnuMyRaptivity.Visible = False
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.HideMyRaptivityMenu")
        End Try
    End Function
    ''' <summary>
    ''' Call from Toolkit Menu/or Toolbar.Hides the Raptivity integrator menu items.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function HideMyRaptivityIntegratorMenu()
        Try
            EverestMainInst.mnuFromMyRaptivity.Visible = False
            EverestMainInst.mnuFromMediaExplorer.Visible = False
            EverestMainInst.mnuFromCIM.Visible = False
            ' Emptying the drop-down leaves New as a single item with no submenu. The leading & in
            ' its text marks the next character as the menu's keyboard access key.
            EverestMainInst.mnuNew.DropDownItems.Clear()
            EverestMainInst.mnuNew.Text = "&" & GetString("NewInteractivity1")
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.HideMyRaptivityIntegratorMenu")
        End Try
    End Function

    Public Function UpdateRecentMenu()
        Try
            ' The recent list is cleared and then taken again from the interactivity manager, so
            ' ShowRecentFiles builds the menu from the manager's current paths.
            EverestMainInst.RecentFileList = Nothing
            EverestMainInst.RecentFileList = InteractivityManagerInst.RecentInteractivityPathList
            EverestMainInst.ShowRecentFiles()
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.UpdateRecentMenu")
        End Try
    End Function

    ''' <summary>
    ''' This function is used to invoke the initial menu.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Load()
        Try
            ' The recent list is assigned before the menus and toolbars are built, so it is
            ' already present when LoadMenuToolbars and LoadStartUpMenu run.
            EverestMainInst.RecentFileList = InteractivityManagerInst.RecentInteractivityPathList
            EverestMainInst.LoadMenuToolbars()
            EverestMainInst.LoadStartUpMenu()
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.Load")
        End Try
    End Function
    ''' <summary>
    ''' Call from Toolkit Menu/or Toolbar.Delete Interactivity
    ''' </summary>
    ''' <remarks></remarks>
    Public Function DeleteInteractivity()
        Try
            ' Deletion, like most actions here, is one named command routed through the
            ' application controller. This class only catches and logs what it throws.
            ApplicationControllerInst.ExecuteCommand("DeleteInteractivity")
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.DeleteInteractivity")
        End Try
    End Function
    ''' <summary>
    ''' Add new Interactivity
    ''' </summary>
    ''' <remarks></remarks>
    Public Function NewInteractivity()
        Try
            newClickCheck = False
            ' When the open editor form holds unsaved changes, the user chooses to save, discard
            ' or cancel. cancelFlag records that choice and decides at the end whether the
            ' new-interactivity command runs. When no prompt is shown, cancelFlag keeps whatever
            ' value earlier code left in it.
            If (Not InteractivityEditorViewInst Is Nothing AndAlso Not InteractivityEditorViewInst.SelectedInteractivityForm Is Nothing) Then
                If (Not InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved) Then
                    ' Focus moves to the embedded player control first. Any error from that is
                    ' ignored, so the prompt still appears.
                    Try
                        gfrmInteractivityEditor.axFlshInteraction.Focus()
                    Catch ex As Exception
                    End Try
                    Dim msgres As Integer
                    ' Question (32) + AbortRetryIgnore (2) + OkCancel (1) adds up to 35, whose
                    ' button part 3 equals YesNoCancel, so the box shows Yes, No and Cancel.
                    ' Status 0, the case saved through Save As below, picks the first wording and
                    ' any other status the second.
                    If InteractivityInst.InteractivityStatus = 0 Then
                        msgres = MsgBox(GetString("SaveInteractivity_Message") & InteractivityInst.InteractivityName & " " & GetString("SaveInteractivityIfNo"), MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel)
                    Else
                        msgres = MsgBox(GetString("SaveInteractivity_Message") & InteractivityInst.InteractivityName & " " & GetString("SaveInteractivtyIfChanges"), MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel)
                    End If
                    Select Case msgres
                        Case CONST_YES
                            cancelFlag = False
                            SavedImClose = CONST_YES
                            SaveFlag = "yes"
                            ' Status 0 goes through Save As. If that command reports failure, the
                            ' method returns Nothing at once, leaving the editor open and issuing
                            ' no new command, while Finally still restores the cursor.
                            If InteractivityInst.InteractivityStatus = 0 Then
                                If Not ApplicationControllerInst.ExecuteCommand("SaveAsInteractivity") Then
                                    Return Nothing
                                Else
                                    InteractivityEditorViewInst.RefreshInteractivity()
                                End If

                            Else
                                ApplicationControllerInst.ExecuteCommand("SaveInteractivity")
                            End If
                            ' The editor is torn down only when the container panel holds exactly
                            ' one control named frmInteractionEditor. The form is closed, its
                            ' position reset to 0,0 and it is removed from the panel. The
                            ' update-screen panel is then brought to the front and
                            ' InvisibleToolstripbuttons is called with False.
                            If EverestMainInst.pnlDCContainer.Controls.Count() = 1 And EverestMainInst.pnlDCContainer.Controls(0).Name = "frmInteractionEditor" Then
                                gfrmInteractivityEditor.Close()
                                gfrmInteractivityEditor.Left = 0
                                gfrmInteractivityEditor.Top = 0
                                EverestMainInst.pnlDCContainer.Controls.Remove(gfrmInteractivityEditor)
                                EverestMainInst.pnlUpdateScreen.Visible = True
                                EverestMainInst.pnlDCContainer.Visible = False
                                EverestMainInst.pnlUpdateScreen.BringToFront()
                                RaptivityToolstripMenu.InvisibleToolstripbuttons(False)
                            End If
                        Case CONST_NO
                            cancelFlag = False
                            SavedImClose = CONST_NO
                            SaveFlag = "no"
                            ' Choosing No marks the form saved, so later checks of IsSaved in this
                            ' class skip the prompt. A status-0 interactivity is also closed
                            ' through the controller before the same teardown as for Yes.
                            InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = True
                            If InteractivityInst.InteractivityStatus = 0 Then
                                ApplicationControllerInst.ExecuteCommand("CloseInteractivity")
                            End If
                            If EverestMainInst.pnlDCContainer.Controls.Count() = 1 And EverestMainInst.pnlDCContainer.Controls(0).Name = "frmInteractionEditor" Then
                                gfrmInteractivityEditor.Close()
                                gfrmInteractivityEditor.Left = 0
                                gfrmInteractivityEditor.Top = 0
                                EverestMainInst.pnlDCContainer.Controls.Remove(gfrmInteractivityEditor)
                                EverestMainInst.pnlUpdateScreen.Visible = True
                                EverestMainInst.pnlDCContainer.Visible = False
                                EverestMainInst.pnlUpdateScreen.BringToFront()
                                RaptivityToolstripMenu.InvisibleToolstripbuttons(False)
                            End If
                        ' Cancel sets cancelFlag, so the block after the prompt skips the
                        ' new-interactivity command and the editor stays as it was.
                        Case CONST_CANCEL
                            cancelFlag = True
                            SavedImClose = "0"
                            SaveFlag = "cancel"
                    End Select
                ElseIf EverestMainInst.pnlDCContainer.Visible Then
                    gfrmInteractivityEditor.Close()
                    gfrmInteractivityEditor.Left = 0
                    gfrmInteractivityEditor.Top = 0
                    EverestMainInst.pnlDCContainer.Controls.Remove(gfrmInteractivityEditor)
                    EverestMainInst.pnlUpdateScreen.Visible = True
                    EverestMainInst.pnlDCContainer.Visible = False
                    EverestMainInst.pnlUpdateScreen.BringToFront()
                    RaptivityToolstripMenu.InvisibleToolstripbuttons(False)
                End If
            End If
            ' Reached after No, after a Yes whose save went through, or when no prompt was needed.
            ' The explorer tree's new-interactivity node is selected before the controller creates
            ' the interactivity.
            If Not cancelFlag Then
                If Not InteractivityExplorerViewInst Is Nothing Then
                    InteractivityExplorerViewInst.SelectNewInteractivityNode()
                End If
                ApplicationControllerInst.ExecuteCommand("NewInteractivity")
            End If
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.NewInteractivity")
        Finally
            ' The cursor is reset to the arrow whether the method ends normally, returns early or
            ' throws.
            Cursor.Current = Cursors.Arrow
        End Try

    End Function

    ''' <summary>
    ''' Opens the Interactivity from recent list.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function OpenFromRecent()
        Try
            Dim blnExpInteractivity As Boolean = False
            newClickTest = False
            ' blnExpInteractivity starts False and is tested after IsPackActivated. When the pack
            ' check passes and the flag is True, a message is shown, IsFullyPaid is cleared and
            ' nothing is opened.
            If IsPackActivated(GetString("RAPTIVITY_COREPACK"), blnExpInteractivity) Then
                If blnExpInteractivity Then
                    MsgBox(GetString("EXTENDED_DAYS"), MsgBoxStyle.Information, INIManager.ApplicationName)
                    IsFullyPaid = False
                    Exit Function
                End If
            End If
            ' cancelFlag is cleared first so that OpenInteractivity(False) starts with no cancel.
            ' Passing False runs only its unsaved-changes prompt, which returns True unless the
            ' user cancelled or Save As failed. After that, the path in _SeletedInteractivity is
            ' handed to the controller and loaded.
            cancelFlag = False
            If Not OpenInteractivity(False) Then
                Exit Function
            End If
            ApplicationControllerInst.SelectedInteractivity = _SeletedInteractivity
            ApplicationControllerInst.ExecuteCommand("LoadInteractivity")
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.OpenFromRecent")
        Finally
            Cursor.Current = Cursors.Arrow
        End Try
    End Function
    ''' <summary>
    ''' Handles function for Open existing Interactivity
    ''' </summary>
    ''' <param name="prmDoOpen"></param>
    ''' <remarks></remarks>
    '''  <History>
    '''     <Modification date="January 28, 2008">OpenFromRecent funcitnoality is merged into Open and adding an argument is used to maintain the path for calling </Modification>
    '''  </History>
    Public Function OpenInteractivity(Optional ByVal prmDoOpen As Boolean = True) As Boolean
        ' With prmDoOpen False, only the save prompt runs and the result is True unless the user
        ' cancelled or Save As failed. With True, a file dialog follows and the result stays False
        ' on every path, because the result is set to Not prmDoOpen before the dialog.
        Dim objFile As OpenFileDialog
        Dim strFileName As String
        Dim strActivityDirPath As String
        Dim assembly As System.Reflection.Assembly
        Dim obj As Object
        Dim [MyClass] As Type
        Dim CallingCnstr As Reflection.ConstructorInfo
        Dim ctorTypes() As Type
        Dim objParams(0) As Object
        Dim xmlDoc As System.Xml.XmlDocument
        Dim constrElem As System.Xml.XmlElement


        Dim strExtensions As String = INIManager.FileExtension
        Dim extendedFilter As String = ""
        Dim aRegistry As Microsoft.Win32.RegistryKey
        Dim result As Integer
        Dim path As String = String.Empty
        Try
            newClickTest = False
            ' This is the same unsaved-changes prompt and editor teardown as in NewInteractivity.
            ' Here the Yes path returns 0, read as False, when Save As fails.
            If (Not InteractivityEditorViewInst Is Nothing AndAlso Not InteractivityEditorViewInst.SelectedInteractivityForm Is Nothing) Then
                If (Not InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved) Then
                    Try
                        gfrmInteractivityEditor.axFlshInteraction.Focus()
                    Catch ex As Exception
                    End Try
                    If InteractivityInst.InteractivityStatus = 0 Then
                        result = MsgBox(GetString("SaveInteractivity_Message") & InteractivityInst.InteractivityName & " " & GetString("SaveInteractivityIfNo"), MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel)
                    Else
                        result = MsgBox(GetString("SaveInteractivity_Message") & InteractivityInst.InteractivityName & " " & GetString("SaveInteractivtyIfChanges"), MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel)
                    End If
                    Select Case result
                        Case CONST_YES
                            cancelFlag = False
                            SavedImClose = CONST_YES
                            SaveFlag = "yes"
                            If InteractivityInst.InteractivityStatus = 0 Then
                                If Not ApplicationControllerInst.ExecuteCommand("SaveAsInteractivity") Then
                                    Return 0
                                Else
                                    InteractivityEditorViewInst.RefreshInteractivity()
                                End If
                            Else
                                ApplicationControllerInst.ExecuteCommand("SaveInteractivity")
                            End If
                            If EverestMainInst.pnlDCContainer.Controls.Count() = 1 And EverestMainInst.pnlDCContainer.Controls(0).Name = "frmInteractionEditor" Then
                                gfrmInteractivityEditor.Close()
                                gfrmInteractivityEditor.Left = 0
                                gfrmInteractivityEditor.Top = 0
                                EverestMainInst.pnlDCContainer.Controls.Remove(gfrmInteractivityEditor)
                                EverestMainInst.pnlUpdateScreen.Visible = True
                                EverestMainInst.pnlDCContainer.Visible = False
                                EverestMainInst.pnlUpdateScreen.BringToFront()
                                RaptivityToolstripMenu.InvisibleToolstripbuttons(False)
                            End If
                        Case CONST_NO
                            cancelFlag = False
                            SavedImClose = CONST_NO
                            SaveFlag = "no"
                            InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = True
                            If InteractivityInst.InteractivityStatus = 0 Then
                                ApplicationControllerInst.ExecuteCommand("CloseInteractivity")
                            End If
                            If EverestMainInst.pnlDCContainer.Controls.Count() = 1 And EverestMainInst.pnlDCContainer.Controls(0).Name = "frmInteractionEditor" Then
                                gfrmInteractivityEditor.Close()
                                gfrmInteractivityEditor.Left = 0
                                gfrmInteractivityEditor.Top = 0
                                EverestMainInst.pnlDCContainer.Controls.Remove(gfrmInteractivityEditor)
                                EverestMainInst.pnlUpdateScreen.Visible = True
                                EverestMainInst.pnlDCContainer.Visible = False
                                EverestMainInst.pnlUpdateScreen.BringToFront()
                                RaptivityToolstripMenu.InvisibleToolstripbuttons(False)
                            End If
                        Case CONST_CANCEL
                            cancelFlag = True
                            SavedImClose = "0"
                            SaveFlag = "cancel"
                    End Select
                ElseIf EverestMainInst.pnlDCContainer.Visible Then
                    gfrmInteractivityEditor.Close()
                    gfrmInteractivityEditor.Left = 0
                    gfrmInteractivityEditor.Top = 0
                    EverestMainInst.pnlDCContainer.Controls.Remove(gfrmInteractivityEditor)
                    EverestMainInst.pnlUpdateScreen.Visible = True
                    EverestMainInst.pnlDCContainer.Visible = False
                    EverestMainInst.pnlUpdateScreen.BringToFront()
                    RaptivityToolstripMenu.InvisibleToolstripbuttons(False)
                End If
            End If
            If Not cancelFlag Then
                ' The return value is set here. Not False gives True for the prompt-only call from
                ' OpenFromRecent, while the dialog path keeps False.
                OpenInteractivity = Not prmDoOpen
                If prmDoOpen Then
                    objFile = New OpenFileDialog
                    ' Example: for an extension of .xyz the filter reads Interactivity
                    ' File(*.xyz,*.XYZ )|*.xyz;*.XYZ. The text before | is the label, and the
                    ' patterns after it are separated by ;.
                    extendedFilter = "Interactivity File(*" + strExtensions.ToLower + ",*" + strExtensions.ToUpper + " )|*" + strExtensions.ToLower + ";*" + strExtensions.ToUpper

                    objFile.Filter = extendedFilter
                    If objFile.ShowDialog() = DialogResult.OK Then
                        If (System.IO.File.Exists(objFile.FileName)) Then
                            ' Both sides are upper-cased before the binary compare, so the
                            ' extension check ignores case.
                            ' The program's GetExtension (".int", with its dot, as FileExtension), not the
                            ' editor's that this file imports ("int", through Scripting.FileSystemObject).
                            If StrComp(Everest.Utils.GetExtension(objFile.FileName).ToUpper(), INIManager.FileExtension.ToUpper(), CompareMethod.Binary) <> 0 Then
                                ' A file whose extension differs is refused with a message naming
                                ' the expected extension, and the result stays False.
                                MsgBox(GetString("InvalidFile_ErrorMessage") & INIManager.FileExtension, MsgBoxStyle.Information, INIManager.ApplicationName)
                                Exit Function
                            End If
                            ' The program splits paths at "\"; Mono's dialog gives "/", which MONO_IOMAP
                            ' maps back when the files are read.
                            MenuToolbarViewInst.SeletedInteractivity = objFile.FileName.Replace("/"c, "\"c)
                        Else
                            ' The chosen file no longer exists, so a message is shown and nothing
                            ' is loaded.
                            MsgBox(GetString("ErrorFileOpen_Message"), MsgBoxStyle.Information, INIManager.ApplicationName)
                            Exit Function
                        End If
                        ' The path is stored through the global MenuToolbarViewInst but read here
                        ' from this instance's field, so the two agree only when this object is
                        ' that instance. Both branches below end in the LoadInteractivity command.
                        ApplicationControllerInst.SelectedInteractivity = _SeletedInteractivity
                        If (System.IO.File.Exists(_SeletedInteractivity)) Then
                            xmlDoc = New Xml.XmlDocument
                            ' With XmlResolver set to Nothing, the load does not fetch external
                            ' DTDs or entities the file may refer to.
                            xmlDoc.XmlResolver = Nothing
                            xmlDoc.Load(_SeletedInteractivity)
                            ' //Interactivity finds the first Interactivity element anywhere in
                            ' the document, the root included. If there is none, constrElem is
                            ' Nothing and the next line throws into the outer Catch. An eVersion
                            ' attribute marks a file that loads directly: the model is created if
                            ' needed and its status set to 1, so later saves take the plain Save
                            ' path rather than Save As.
                            constrElem = CType(xmlDoc.DocumentElement.SelectSingleNode("//Interactivity"), System.Xml.XmlElement)
                            If constrElem.HasAttribute("eVersion") Then
                                strFileName = constrElem.Attributes("eVersion").Value
                                If InteractivityInst Is Nothing Then
                                    InteractivityInst = New InteractivityModel
                                End If
                                InteractivityInst.InteractivityStatus = 1
                                ApplicationControllerInst.ExecuteCommand("LoadInteractivity")
                            Else
                                ' A file without eVersion goes to conversion. Example:
                                ' C:\Work\Quiz.int whose Interactivity element has name Lesson1
                                ' gives C:\Work\Activities\Lesson1.dat. A path with no backslash
                                ' makes Substring throw, which the Catch logs.
                                strActivityDirPath = _SeletedInteractivity.Substring(0, _SeletedInteractivity.LastIndexOf("\")) & "\Activities\" & constrElem.Attributes("name").Value & ".dat"
                                strFileName = ""
                                ' ConverterInstalled is read under the local-machine key named by
                                ' the RAPTIVITY_PATH resource string. A missing key makes
                                ' OpenSubKey return Nothing and the next call throw. Only the
                                ' exact string True counts as installed.
                                aRegistry = Microsoft.Win32.Registry.LocalMachine
                                aRegistry = aRegistry.OpenSubKey(GetString("RAPTIVITY_PATH"), False)
                                path = CType(aRegistry.GetValue("ConverterInstalled"), String)
                                aRegistry.Close()

                                If path = "True" Then

                                    Dim frmCL As New ConversionManager
                                    Dim strResult As Integer
                                    ' The dialog result is taken as an integer, and 1 is
                                    ' DialogResult.OK, the only value that goes on to convert.
                                    strResult = frmCL.ShowDialog()
                                    frmCL.Dispose()
                                    If strResult = 1 Then

                                        'Take a backup before converting
                                        If gbConvertInteractivity Then
                                            CreateBackup(strActivityDirPath)
                                        End If

                                        ' The converter is loaded by reflection from the startup
                                        ' folder. Its frmConverter type is looked up, the
                                        ' constructor taking a single String is called with the
                                        ' .dat path, and the form is shown modally through late
                                        ' binding.
                                        assembly = Reflection.Assembly.LoadFrom(Application.StartupPath & "\REngineConversionManager.exe")
                                        [MyClass] = assembly.GetType("REngineConversionManager.frmConverter")
                                        ReDim ctorTypes(0)
                                        ctorTypes(0) = GetType(String)
                                        CallingCnstr = [MyClass].GetConstructor(ctorTypes)
                                        objParams(0) = strActivityDirPath
                                        obj = CallingCnstr.Invoke(objParams)
                                        obj.ShowDialog()
                                        ' After conversion the interactivity loads. Then eVersion
                                        ' is set to the current version and the XML is saved, so
                                        ' the next open of this file takes the eVersion branch and
                                        ' skips conversion.
                                        ApplicationControllerInst.ExecuteCommand("LoadInteractivity")
                                        constrElem.SetAttribute("eVersion", INIManager.eVersion)
                                        xmlDoc.Save(_SeletedInteractivity)
                                    End If
                                Else
                                    ' Without the converter, the file is not opened: the message
                                    ' is shown and nothing loads.
                                    MsgBox(GetString("InstallConverter"), MsgBoxStyle.Information, INIManager.ApplicationName)

                                    Exit Function
                                End If
                            End If
                        End If
                    Else
                        ' The dialog was dismissed, so the editor view's selected interactivity is
                        ' cleared.
                        If Not InteractivityEditorViewInst Is Nothing Then
                            InteractivityEditorViewInst.SelectedInteracivity = Nothing
                        End If
                        Exit Function
                    End If
                End If
            End If

        Catch ex As Exception
            LogException(ex, "MenuToolbarView.OpenInteractivity")
        Finally
            ' Dialog and document references are dropped and the cursor is restored on every exit,
            ' including the early Exit Function paths inside the Try.
            objFile = Nothing
            xmlDoc = Nothing
            Cursor.Current = Cursors.Arrow
        End Try
    End Function


    ''' <summary>
    ''' Handles function for save Interactivity
    ''' </summary>
    ''' <remarks></remarks>
    Public Function SaveInteractivity() As Boolean
        Try
            ' Returns the controller's result for the save command. If it throws, the exception is
            ' logged and the default False is returned.
            SaveInteractivity = ApplicationControllerInst.ExecuteCommand("SaveInteractivity")
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.SaveInteractivity")
        End Try
    End Function
    ''' <summary>
    ''' handles function for save as Interactivity
    ''' </summary>
    ''' <remarks></remarks>
    Public Function SaveAsInteractivity()
        Try
            ApplicationControllerInst.ExecuteCommand("SaveAsInteractivity")
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.SaveAsInteractivity")
        End Try
    End Function
    ''' <summary>
    ''' Handles the function for close Interactivity
    ''' </summary>
    ''' <remarks></remarks>
    Public Function CloseInteractivity()
        Try
            ' The controller's editor-close handler is called directly, with a new placeholder
            ' object as sender and empty EventArgs.
            ApplicationControllerInst.InteractionEditorClose(New Object(), New EventArgs)
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.CloseInteractivity")
        End Try
    End Function
    ''' <summary>
    ''' Handles the functino for save without asking user
    ''' </summary>
    ''' <remarks></remarks>
    Public Function SaveWithoutAsking()
        Try
            ' Unlike the other handlers, an exception here is swallowed without being logged.
            ApplicationControllerInst.ExecuteCommand("SaveInteractivity")
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Called from various classes to invoke the Interactivity Menu.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function LoadInteractivityMenu()
        Try
            ' The interactivity menu and its up-menu are loaded together. UnLoadInteractivityMenu
            ' undoes the first and puts the start-up menu back.
            EverestMainInst.LoadInteractivityMenu()
            EverestMainInst.LoadInteractivityUpMenu()

        Catch ex As Exception
            LogException(ex, "MenuToolbarView.LoadInteractivityMenu")
        End Try
    End Function
    ''' <summary>
    ''' Called from various classes to unload the Interactivity Menu.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function UnLoadInteractivityMenu()
        Try
            EverestMainInst.UnLoadInteractivityMenu()
            ' After unloading, the start-up menu is loaded again, the same one Load shows at
            ' start.
            EverestMainInst.LoadStartUpMenu()
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.UnLoadInteractivityMenu")
        End Try
    End Function
    ''' <summary>
    ''' Preview the Interactivity
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Preview()
        Try
            ApplicationControllerInst.ExecuteCommand("Preview")
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.Preview")
        End Try
    End Function
    ''' <summary>
    ''' Call from Toolkit Menu/or Toolbar.Publish Interactivity
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Publish()
        Try
            ApplicationControllerInst.ExecuteCommand("AcceptPublishSettings")
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.Publish")
        End Try
    End Function
    ''' <summary>
    ''' Call from Toolkit Menu/or Toolbar.Advance Customization.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function DetailedCustomization()
        Try
            ' BlankTemplate is cleared before the customization editor is shown, so it is already
            ' False when ShowCustomizationEditor runs.
            BlankTemplate = False
            ' The editor made anew takes the place of the one shown, as when an interactivity loads.
            ApplicationControllerInst.ShowCustomizationEditor()
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.DetailedCustomization")
        End Try
    End Function
    ''' <summary>
    ''' Handles the Express Customization.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ExpressCustomization()
        Try
            ApplicationControllerInst.ExecuteCommand("ExpressCustomization")
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.ExpressCustomization")
        End Try
    End Function
    ''' <summary>
    ''' exit the application
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ExitApllication()
        Try
            ApplicationControllerInst.ExecuteCommand("Exit")
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.ExpressApplication")
        End Try
    End Function
    ''' <summary>
    ''' Shows Raptivity about page.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ShowAboutEverest()
        Try
            ApplicationControllerInst.ExecuteCommand("ShowAboutEverest")
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.ShowAboutEverest")
        End Try
    End Function
    Public Function ShowTPIDocument()
        Try
            ApplicationControllerInst.ExecuteCommand("ThirdPartyIntegration")
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.ShowTPIDocument")
        End Try
    End Function
    ''' <summary>
    ''' Open My Raptivity Explorer
    ''' </summary>
    ''' <remarks></remarks>
    Public Function OpenMyRaptivityExplorer()
        Try
            ' Unlike the new and open paths, this prompt offers only Yes and No, so there is no
            ' cancel. The explorer opens after either answer unless Save As fails, and the editor
            ' panel is not torn down here.
            If Not InteractivityEditorViewInst Is Nothing AndAlso Not InteractivityEditorViewInst.SelectedInteractivityForm Is Nothing AndAlso Not InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved Then
                Dim msgres As Integer
                If InteractivityInst.InteractivityStatus = 0 Then
                    msgres = MsgBox(GetString("SaveInteractivity_Message") & InteractivityInst.InteractivityName & " " & GetString("SaveInteractivityIfNo"), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                Else
                    msgres = MsgBox(GetString("SaveInteractivity_Message") & InteractivityInst.InteractivityName & " " & GetString("SaveInteractivtyIfChanges"), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                End If

                Select Case msgres
                    Case MenuToolbarView.CONST_YES
                        If InteractivityInst.InteractivityStatus = 0 Then
                            If Not ApplicationControllerInst.ExecuteCommand("SaveAsInteractivity") Then
                                Return Nothing
                            Else
                                InteractivityEditorViewInst.RefreshInteractivity()
                            End If
                        Else
                            ApplicationControllerInst.ExecuteCommand("SaveInteractivity")
                        End If

                    Case MenuToolbarView.CONST_NO
                        InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = True
                        If InteractivityInst.InteractivityStatus = 0 Then
                            ' Declining to save a status-0 interactivity runs DonotSaveUntiteld
                            ' and then CloseInteractivity, in that order.
                            ApplicationControllerInst.ExecuteCommand("DonotSaveUntiteld")
                            ApplicationControllerInst.ExecuteCommand("CloseInteractivity")
                        End If
                End Select

            End If
            ' The explorer's new-interactivity node is selected before the explorer command runs,
            ' as in NewInteractivity.
            If Not InteractivityExplorerViewInst Is Nothing Then
                InteractivityExplorerViewInst.SelectNewInteractivityNode()
            End If
            ApplicationControllerInst.ExecuteCommand("OpenMyRaptivityExplorer")
        Catch ex As Exception
            LogException(ex, "MenuToolbarView.OpenMyRaptivityExplorer")
        End Try
    End Function

End Class
