' Dispatches the authoring program's menu, toolbar and view commands: ExecuteCommand routes a
' command string to a ProcessCommand_ routine that creates, loads, customizes, saves, previews,
' publishes, closes or deletes an interactivity. Startup runs the constructor (licence and paths)
' and then StartApp. With a network licence, StartApp reaches the licence server on a
' BackgroundWorker and finishes in PostConnectionProcessing, which shows the main window modally
' and releases the licence after it closes. The routines share GlobalVars singletons and
' customization-library flags such as SavedImClose, and set them in a fixed order before calling
' each other. InteractivityStatus 0 marks an untitled piece kept in temp as Untitled1, and 1 a
' saved one.
Imports System.Xml
Imports System.IO
Imports REnginePublisher
Imports RaptivityObjects
Imports System.Timers
Imports System.Runtime.InteropServices
Imports REngineInteractionManager
Imports REnginePermitManager

Partial Public Class ApplicationController
    Private Const CLASSNAME As String = "ApplicationController"
    ''' <summary>
    ''' String forms of the MsgBoxResult values Yes (6), No (7) and Cancel (2). MsgBox results are
    ''' compared with them, and the customization library's SavedImClose flag stores them: "6" means
    ''' a close that saves, "7" a close without saving, and "2" a cancelled close.
    ''' </summary>
    Private Const CONST_YES As String = "6"
    Private Const CONST_NO As String = "7"
    Private Const CONST_CANCEL As String = "2"

    ''' <summary>
    ''' Per-machine data folder: the all-users application data path, then the application name and
    ''' a trailing backslash, so "temp" can be appended directly. With data path C:\ProgramData and
    ''' name App it is C:\ProgramData\App\, and the untitled piece lives in
    ''' C:\ProgramData\App\temp\Untitled1.
    ''' </summary>
    Private _EverestPathNew As String
    ''' <summary>
    ''' Folder of the running program (the AppDomain base directory). The help path is built by
    ''' appending "Help\" straight to it.
    ''' </summary>
    Private _EverestPath As String
    Private _InteractivityBuilderPath As String
    Private _SendToPath As String
    Private _EverestVersion As String
    Private _UpdatedVersion As String
    ''' <summary>
    ''' Path of the interactivity file being opened or saved. When LOADINTERACTIVITY opens a piece
    ''' that is not yet open, it turns this into the containing folder path. CLOSEINTERACTIVITY
    ''' removes the entry that matches it.
    ''' </summary>
    Private _SelectedInteractivity As String
    Private _HelpFileName As String
    Private _CIMBuilderPath As String
    ''' <summary>
    ''' True only when SetPathVariables found a non-empty ApplicationPath under the builder's
    ''' registry key. PostConnectionProcessing then refreshes the builder's libraries in the install
    ''' folder.
    ''' </summary>
    Private _IsCIMBuilderInstalled As Boolean
    Private _ToShowMyRaptivityIntegrator As Boolean
    ''' <summary>
    ''' Licence singleton taken in the constructor. Licence checks, pack activation and the network
    ''' server link all go through it. It stays Nothing when the strings library is missing at
    ''' construction.
    ''' </summary>
    Private lObjLicense As License
    ''' <summary>
    ''' Server link for the network licence mode. worker_DoWork sets it, and it is released after
    ''' the main window closes.
    ''' </summary>
    Public lobjServerRequest As ServerRequestManager
    ''' <summary>
    ''' Used only inside worker_DoWork to find the licence server's address, then set back to
    ''' Nothing.
    ''' </summary>
    Private _serverSettings As ServerSettings
    ''' <summary>
    ''' Document shared by FillIMData_InXMl, SaveXmlData_InDatabase and AddAttribute. AddAttribute
    ''' creates attributes from it, so it must be the document that owns the node being changed.
    ''' </summary>
    Private _xmlDoc As XmlDocument
    ''' <summary>
    ''' Recreated before each encrypted write of the licence file or of an activity description.
    ''' </summary>
    Private lobjEncryptDecrypt As FusionCryptoLayer.FusionCryptography
    ''' <summary>
    ''' Passed to the detailed customization as its import switch.
    ''' </summary>
    Private _isImport As Boolean

    ''' <summary>
    ''' Runs worker_DoWork off the UI thread during network-licence startup, while the connecting
    ''' screen is shown.
    ''' </summary>
    Private worker As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Watches the licence server once packs are activated. Its ServerExpired event calls
    ''' TimerExpired, and PostConnectionProcessing pauses and destroys it after the main window
    ''' closes.
    ''' </summary>
    Private serverTimer As ServerTimer
    ''' <summary>
    ''' Modal connecting screen for network startup. worker_RunWorkerCompleted closes and disposes
    ''' it, then sets it back to Nothing.
    ''' </summary>
    Private frm As frmConnectingScreen = Nothing
    ''' <summary>
    ''' worker_DoWork sets this when the server is not running, reports the essential pack
    ''' unavailable, or pack deactivation fails. PostConnectionProcessing then returns at once and
    ''' no main window is shown.
    ''' </summary>
    Private gbExitRaptivity As Boolean = False
    ''' <summary>
    ''' When not blank, PostConnectionProcessing preselects this name on the controller and the menu
    ''' view. SAVEASINTERACTIVITY declares a local of the same name that hides this field.
    ''' </summary>
    Dim interactivityName As String

    ''' <summary>
    ''' Cover form shown over the main window when the licence server stops answering.
    ''' </summary>
    Private frmDisable As frmScreenDisable
    Private Const _waitTimeBeforeClosingRaptivity As Integer = 60
#Region "public properties"
    ''' <summary>
    ''' Set during PostConnectionProcessing from whether Menu.dat exists in the install folder. When
    ''' it is false, the start page hides the integrator link.
    ''' </summary>
    Public Property ToShowMyRaptivityIntegrator() As Boolean
        Get
            Return _ToShowMyRaptivityIntegrator
        End Get
        Set(ByVal value As Boolean)
            _ToShowMyRaptivityIntegrator = value
        End Set
    End Property

    ''' <summary>
    ''' Builder install folder read from the registry by SetPathVariables. It is an empty string
    ''' when the key or its ApplicationPath value is missing or empty.
    ''' </summary>
    Public Property CIMBuilderPath() As String
        Get
            Return _CIMBuilderPath
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    ''' <summary>
    ''' SetPathVars sets this to the "My Interactivities" folder under the program folder. The
    ''' publish routines take their send-to folder from the publish settings view instead.
    ''' </summary>
    Public Property SendToPath() As String
        Get
            Return _SendToPath
        End Get
        Set(ByVal value As String)
            _SendToPath = value
        End Set
    End Property


    Public Property EvrestPath() As String
        Get
            Return _EverestPath
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Public Property EvrestPathNew() As String
        Get
            Return _EverestPathNew
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    ''' <summary>
    ''' Version passed to UpgradeOpenedOldinteractivity when an older file is opened. SetPathVars
    ''' falls back to a built-in version when the licence side supplies none.
    ''' </summary>
    Public Property EvrestVersion() As String
        Get
            Return _EverestVersion
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    Public Property UpdatedVersion() As String
        Get
            Return _UpdatedVersion
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    ''' <summary>
    ''' Folder of the essential pack under IM_Packs in the install folder, set by SetPathVariables.
    ''' </summary>
    Public Property InteractivityBuilderPath() As String
        Get
            Return _InteractivityBuilderPath
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    ' Returns or sets the currently selected intvty 
    Public Property SelectedInteractivity() As String
        Get
            Return _SelectedInteractivity
        End Get
        Set(ByVal value As String)
            _SelectedInteractivity = value
        End Set
    End Property
    ''' <summary>
    ''' Program folder, then Help\ and the help file name. It is set in SetPathVars and again later
    ''' in PostConnectionProcessing.
    ''' </summary>
    Public Property HelpFile() As String
        Get
            Return _HelpFileName
        End Get
        Set(ByVal value As String)
            _HelpFileName = value
        End Set
    End Property
    Public Property IsImport() As Boolean
        Get
            Return _isImport
        End Get
        Set(ByVal value As Boolean)
            _isImport = value
        End Set
    End Property
#End Region

    'Purpose    : This function is to set the paths of  
    '           variables at startup
    'Parameters : none 
    'Returns    : boolean 
    'Date       : Aug 18, 2004 

    Private Function SetPathVars() As Boolean
        ' Fills the path and version fields from values the constructor already loaded: the
        ' all-users data path, the application name and the licence's version. It returns False
        ' only if one of these steps throws, and PostConnectionProcessing then stops startup.
        Try
            _EverestPathNew = AllUsersApplicationDataPath & _
                                    "\" & ApplicationName & "\"
            _EverestPath = System.AppDomain.CurrentDomain.BaseDirectory

            ' StrComp treats Nothing as "", so a missing or empty licence version takes the
            ' literal below. EvrestVersion is therefore never empty once this succeeds.
            If StrComp(RaptivityVersion, "", CompareMethod.Text) = 0 Then
                _EverestVersion = "4.6.3006.2007"
            Else
                _EverestVersion = RaptivityVersion
            End If


            _SendToPath = _EverestPath & "\" & "My Interactivities"
            _HelpFileName = _EverestPath & "Help\" & "Raptivity.chm"
            Return True
        Catch exp As Exception
            LogException(exp, "ApplicationController.SetPathVars")
            Return False
        End Try
    End Function
    'Purpose    : This function will Create temporary 
    '           folder in Raptivity in applicationsettings 
    'Parameters : none
    'Returns    : none
    'Date       :  Nov 01, 2006

    Private Sub CreateTempFolder()

        ' Prepares the untitled workspace. An existing temp folder is deleted with everything in
        ' it and is not recreated here; a missing one is created. Callers then run
        ' CreateInteractivity for temp\Untitled1, so a new piece never inherits files from the
        ' previous untitled one.
        Dim objDI As IO.DirectoryInfo
        Try
            If IO.Directory.Exists(_EverestPathNew & "temp") Then
                Try
                    ' Read-only flags are cleared first because a recursive Directory.Delete
                    ' throws on read-only files. If the delete still throws, DeleteReadOnlyFiles
                    ' is tried on the same folder.
                    ProcessTree((_EverestPathNew & "temp"))
                    IO.Directory.Delete(_EverestPathNew & "temp", True)
                Catch exp As Exception
                    DeleteReadOnlyFiles(_EverestPathNew & "temp")
                End Try

            Else
                IO.Directory.CreateDirectory(_EverestPathNew & "temp")
            End If
        Catch exp As Exception

            LogException(exp, "ApplicationController.CreateTempFolder")

        Finally
            objDI = Nothing
        End Try
    End Sub


    Private Function ValidFileName(ByVal psFilename As String) As Boolean
        ' Rejects a name containing any character listed in lstrInvalidFileNames, where "%"
        ' separates the entries. Splitting ")%(%," gives ")", "(" and ",", so "Quiz(2)" and "a,b"
        ' fail and "Quiz2" passes. An empty name passes here; GetNameForInteractivity tests blank
        ' names itself. If the check throws (a Nothing name, for example), the error is logged and
        ' the function ends with its default False.
        Dim lstrInvalidFileNames As String
        Dim larrFilename() As String
        Dim liCounter As Integer
        lstrInvalidFileNames = ")%(%,"
        Try

            larrFilename = lstrInvalidFileNames.Split("%"c)
            'validate each alphabet in Filename
            For liCounter = 0 To larrFilename.Length - 1
                If psFilename.IndexOf(larrFilename(liCounter)) <> -1 Then
                    Return False
                End If
            Next liCounter

            Return True
        Catch exp As Exception
            LogException(exp, "ApplicationController.ValidFileName")
        End Try
    End Function

    'Purpose    : This function asks for the name of the interactivity to save. The
    '           interactivity is saved in a folder of that name: D:\Work\Quiz2.int gives
    '           the folder D:\Work\Quiz2
    'Parameters : none
    'Returns    : the folder path, or an empty string when the user cancels
    Private Function GetNameForInteractivity() As String
        ' The dialog loops until it yields a usable folder or is cancelled. A bad name shows an
        ' error and reopens the dialog. An existing folder that belongs to the open interactivity
        ' is refused. Any other existing folder is reused only after a Yes. OverwritePrompt is off
        ' because this replace question takes its place. Example: choosing D:\Work\Quiz2.int while
        ' D:\Work\Quiz2 holds another piece asks to replace, and Yes returns D:\Work\Quiz2.
        Dim objSaveDialog As SaveFileDialog
        Dim strFolderPath As String
        Dim strName As String
        Try
            objSaveDialog = New SaveFileDialog()
            ' The extension comes from the INI settings and is lower-cased for both the label and
            ' the pattern. An extension of .INT gives "Interactivity File(*.int)|*.int".
            objSaveDialog.Filter = "Interactivity File(*" & INIManager.FileExtension.ToLower & ")|*" & INIManager.FileExtension.ToLower
            objSaveDialog.FileName = GlobalVars.InteractivityInst.InteractivityName
            objSaveDialog.OverwritePrompt = False
            Do
                If objSaveDialog.ShowDialog() <> DialogResult.OK Then
                    Return ""
                End If
                ' The program splits paths at "\"; Mono's dialog gives "/" (MONO_IOMAP maps "\" back).
                strFolderPath = Path.Combine(Path.GetDirectoryName(objSaveDialog.FileName), Path.GetFileNameWithoutExtension(objSaveDialog.FileName)).Replace("/"c, "\"c)
                strName = Path.GetFileName(strFolderPath)
                ' A blank name, a name containing "(", ")" or ",", or one rejected by
                ' CheckFolderName shows the error, and the loop opens the dialog again.
                If strName.Trim() = "" Or Not ValidFileName(strName) Or Not CheckFolderName(strName) Then
                    MsgBox(GetString("FileName_ErrorMessage"), MsgBoxStyle.Information, INIManager.ApplicationName)
                ElseIf Directory.Exists(strFolderPath) Then
                    ' An interactivity that is open is not replaced
                    If Not GlobalVars.InteractivityManagerInst.OpenedInteractivitiesList Is Nothing AndAlso _
                       String.Equals(GlobalVars.InteractivityInst.InteractivityFolderPath, strFolderPath, StringComparison.OrdinalIgnoreCase) Then
                        MsgBox(GetString("AllreadyOpen_Message"), MsgBoxStyle.Information, INIManager.ApplicationName)
                    ElseIf MsgBox(GetString("InteractivityReplace_Message"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, INIManager.ApplicationName) = MsgBoxResult.Yes Then
                        DeleteReadOnlyFiles(strFolderPath)
                        Return strFolderPath
                    End If
                Else
                    Return strFolderPath
                End If
            Loop
        Catch exp As Exception
            ' Any exception counts as a cancel. The caller gets "", which SAVEASINTERACTIVITY
            ' treats as no name chosen.
            LogException(exp, "ApplicationController.GetNameForInteractivity")
            Return ""
        End Try
    End Function

    Public Function CheckOpenedInteractivity() As Boolean
        ' Case-insensitive linear search of the opened list for _SelectedInteractivity, stopping
        ' at the first match. Each non-matching entry passed before a match also clears the
        ' library's BlankTemplate flag. A Nothing list, an empty list (the loop never runs and the
        ' function value keeps its default) or any exception gives False. A Nothing
        ' _SelectedInteractivity throws on ToLower, so it gives False too.
        Dim liCounter As Integer
        Try
            If Not GlobalVars.InteractivityManagerInst.OpenedInteractivitiesList Is Nothing Then

                'Purpose         : This for loop traverse the interactivities stored in OpenedinteractivitiesList
                '                 to check for a Match with _SelectedInteractivity

                For liCounter = 0 To GlobalVars.InteractivityManagerInst.OpenedInteractivitiesList.Count - 1

                    If StrComp(_SelectedInteractivity.ToLower, GlobalVars.InteractivityManagerInst.OpenedInteractivitiesList(liCounter).ToLower, CompareMethod.Text) = 0 Then

                        CheckOpenedInteractivity = True
                        Exit For
                    Else

                        CheckOpenedInteractivity = False
                        REngineCustomization.Utils.BlankTemplate = False
                    End If

                Next liCounter
            Else
                CheckOpenedInteractivity = False
            End If
            Return CheckOpenedInteractivity

        Catch exp As Exception
            LogException(exp, "ApplicationController.CheckOpenedInteractivity")
            Return False
        Finally


        End Try
    End Function

    'Purpose:   This fucntion is to retrive the path of inetractivity 
    '           and give path to InteractivityBuilder by using 
    '           GiveSWFPath method
    '           This is to remove the coupling between Raptivity and 
    '           InteractivityBuilder as the developer of Raptivity and 
    '           Interactivity builder will be different person 
    'Parameters:
    'Returns:
    'Date: 3/10/2006
    Private Sub GiveInformationToIB()
        ' Prepares GlobalVars.InteractionManager for a customization or an export. The media
        ' folders point at the interactivity's Pics, Waves and Video subfolders. A new
        ' InteractionInfo is read from the activity file and given the stored output size and the
        ' settings view's size. Callers run this only after CheckIfPackInstalled succeeds, and
        ' they read the resulting size back from InteractionInfoInst.
        Try
            If (GlobalVars.InteractionManager Is Nothing) Then
                GlobalVars.InteractionManager = New InteractionManager(GetSingletonINIObject())

            End If
            GlobalVars.InteractionManager.PictureFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Pics\"
            GlobalVars.InteractionManager.SoundFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Waves\"
            GlobalVars.InteractionManager.VideoFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Video\"
            Dim lObjInteractionInfo As InteractionInfo

            lObjInteractionInfo = GlobalVars.InteractionManager.CreateInstanceByFile(GlobalVars.InteractivityInst.InteractivityFolderPath & "\Activities\" & GlobalVars.InteractivityInst.InteractivityDLL)
            ' CInt throws on a size that cannot convert. The error is only logged, and because the
            ' assignment comes last, InteractionInfoInst keeps its earlier object.
            lObjInteractionInfo.SwfHeight = CInt(GlobalVars.InteractivityInst.swfHeight)
            lObjInteractionInfo.SwfWidth = CInt(GlobalVars.InteractivityInst.swfWidth)
            lObjInteractionInfo.Height = GlobalVars.InteractivitySettingViewInst.Height
            lObjInteractionInfo.Width = GlobalVars.InteractivitySettingViewInst.Width
            lObjInteractionInfo.IsDefaultView = GlobalVars.InteractivityInst.IsDefaultView
            GlobalVars.InteractionManager.InteractionInfoInst = lObjInteractionInfo

        Catch exp As Exception
            LogException(exp, "ApplicationController.GiveInformationToIB")
        End Try
    End Sub

    'Purpose:   This fucntion is executes appropriate 
    '           ProcessCommand according the command
    '           recevied from the view 
    'Parameters: Command
    'Returns:    True if execution succeeds else False 
    'Date: 18/8/2004
    Public Function ExecuteCommand(ByVal command As String) As Boolean

        ' Only the detailed customization, save and save-as commands pass back their result. Every
        ' other command, an unknown string (no Case matches) and any exception end the function
        ' with its default False. Save, close and exit routines call back into this dispatcher;
        ' for example, save-as of an untitled piece runs "SaveInteractivity" through it.
        Try
            Select Case command
                Case "StartApp"
                    ProcessCommand_STARTAPP()

                Case "LoadInteractivity"
                    ProcessCommand_LOADINTERACTIVITY()

                Case "NewInteractivity"
                    ProcessCommand_NEWINTERACTIVITY()

                Case "DetailedCustomization"
                    Return ProcessCommand_DETAILEDCUSTOMIZATION()

                Case "ExpressCustomization"
                    ProcessCommand_WIZARDCUSTOMIZATION()

                Case "SaveInteractivity"
                    Return ProcessCommand_SAVEINTERACTIVITY()

                Case "SaveAsInteractivity"
                    Return ProcessCommand_SAVEASINTERACTIVITY()

                Case "DonotSaveUntiteld"
                    ProcessCommand_DONOTSAVEUNTITELED()

                Case "DeleteInteractivity"
                    ProcessCommand_DELTEINTERACTIVITY()

                Case "CloseInteractivity"
                    ProcessCommand_CLOSEINTERACTIVITY()

                Case "AcceptPublishSettings"
                    ProcessCommand_ACCEPTPUBLISHSETTINGS()

                Case "Publish"
                    ProcessCommand_PUBLISH()

                Case "Preview"
                    ProcessCommand_PREVIEW()

                Case "InteractivitySettingChanged"
                    ProcessCommand_INTERACTIVITYSETTINGSCHANGED()

                Case "ShowStartup"
                    ProcessCommand_SHOWSTARTUP()

                Case "ShowAboutEverest"
                    ProcessCommand_SHOWABOUTEVEREST()

                Case "ShowHelp"
                    ProcessCommand_SHOWHELP()

                Case "Exit"
                    ProcessCommand_EXIT()

                Case "ThirdPartyIntegration"
                    ProcessCommand_SHOWTPIDOCUMENT()

                Case "OpenNewUsingCIMFIle"
                    ProcessCommand_NEWUSINGCIM()

                Case "OpenMyRaptivityExplorer"
                    ProcessCommand_OPENMYRAPTIVITYEXPLORER()

                Case "GetHelpFromCIMFromIB"
                    ProcessCommand_GETHELPOFCIMFROMIB()

            End Select
        Catch exp As Exception

            LogException(exp, "ApplicationController.ExecuteCommand")
        End Try

    End Function

    'Purpose:   This fucntion is to exit the application: an open interactivity with
    '           unsaved changes is offered for saving, then the temporary files go.
    '           Utils.cancelFlag is True when the user cancels
    'Parameters:
    'Returns:
    Private Sub ProcessCommand_EXIT()
        ' Yes on an untitled piece runs save-as. If save-as returns False (the dialog was
        ' cancelled), cancelFlag is set and the method returns before any temp folder is removed,
        ' so the untitled work survives. No marks the editor form saved and, for an untitled
        ' piece, drops its entry. The question only appears when the model and the editor's
        ' selected form both exist and the form is unsaved.
        Dim res As Integer
        Try
            cancelFlag = False
            If Not GlobalVars.InteractivityInst Is Nothing AndAlso Not GlobalVars.InteractivityEditorViewInst Is Nothing AndAlso _
               Not GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm Is Nothing AndAlso _
               GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = False Then
                ' Status 0 (untitled) and 1 (saved) only change the explanatory text after the
                ' name. The question is the same Yes/No/Cancel in both cases.
                If GlobalVars.InteractivityInst.InteractivityStatus = 0 Then
                    res = MsgBox(GetString("SaveInteractivity_Message") & GlobalVars.InteractivityInst.InteractivityName & " " & GetString("SaveInteractivityIfNo"), MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, INIManager.ApplicationName)
                Else
                    res = MsgBox(GetString("SaveInteractivity_Message") & GlobalVars.InteractivityInst.InteractivityName & " " & GetString("SaveInteractivtyIfChanges"), MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, INIManager.ApplicationName)
                End If
                ' res is the Integer MsgBox result and the Case values are the string constants.
                ' Visual Basic converts them to compare, so 6 matches CONST_YES.
                Select Case res
                    Case CONST_YES
                        If GlobalVars.InteractivityInst.InteractivityStatus = 0 Then
                            If Not ExecuteCommand("SaveAsInteractivity") Then
                                cancelFlag = True
                                Exit Sub
                            End If
                        Else
                            ' The result of saving a saved piece is not checked, and exit goes on
                            ' to the cleanup.
                            ExecuteCommand("SaveInteractivity")
                        End If
                    Case CONST_NO
                        REngineCustomization.Utils.SavedImClose = CONST_NO
                        REngineCustomization.Utils.SaveFlag = "no"
                        GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = True
                        If GlobalVars.InteractivityInst.InteractivityStatus = 0 Then
                            ProcessCommand_DONOTSAVEUNTITELED()
                        End If
                    Case CONST_CANCEL
                        cancelFlag = True
                        Exit Sub
                End Select
            End If
            ' The untitled working folder and the customization library's temporary folder
            If IO.Directory.Exists(_EverestPathNew & "temp") Then
                ' Same cleanup as CreateTempFolder: clear read-only flags, delete recursively, and
                ' fall back to DeleteReadOnlyFiles if the delete throws.
                Try
                    ProcessTree(_EverestPathNew & "temp")
                    IO.Directory.Delete(_EverestPathNew & "temp", True)
                Catch exp As Exception
                    DeleteReadOnlyFiles(_EverestPathNew & "temp")
                End Try
            End If
            ' The library's temp folder is removed only when its path is set and the folder
            ' exists.
            If Not String.IsNullOrEmpty(REngineCustomization.Utils.mstrTempFolderPath) AndAlso IO.Directory.Exists(REngineCustomization.Utils.mstrTempFolderPath) Then
                IO.Directory.Delete(REngineCustomization.Utils.mstrTempFolderPath, True)
            End If
        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_EXIT")
        End Try
    End Sub

    'Purpose:   This fucntion is to show help file
    'Parameters:
    'Returns:
    'Date: 01/08/2006
    Private Sub ProcessCommand_SHOWHELP()
        Try
        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_SHOWHELP")
        End Try
    End Sub
    'Purpose:   This fucntion is to show about 
    'Parameters:
    'Returns:
    'Date: 02/08/2006
    Private Sub ProcessCommand_SHOWABOUTEVEREST()
        Dim aboutBoxRaptivity As AboutBoxView
        Try
            aboutBoxRaptivity = New AboutBoxView()
            aboutBoxRaptivity.Load()
            aboutBoxRaptivity.Show()
        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_SHOWABOUTEVEREST")
        Finally
            aboutBoxRaptivity = Nothing
        End Try
    End Sub


    'Purpose : This function starts the application. With a network licence the licence
    '          server is reached first, in the background behind the connecting screen;
    '          PostConnectionProcessing then checks the licence and opens the main window
    'Parameters : none
    'Returns : none
    Private Sub ProcessCommand_STARTAPP()
        Try
            ' In network (DesktopAnywhere) mode the licence-server work must not block the UI. The
            ' handlers are attached and the worker started before ShowDialog, which keeps the
            ' connecting screen modal until the completed handler closes it. Any other licence
            ' mode goes straight to PostConnectionProcessing on this thread.
            If lObjLicense.CheckLicenseMode(License.Licensetype.DesktopAnywhere) Then
                worker = New System.ComponentModel.BackgroundWorker()
                AddHandler worker.DoWork, AddressOf worker_DoWork
                AddHandler worker.RunWorkerCompleted, AddressOf worker_RunWorkerCompleted
                frm = New frmConnectingScreen()
                worker.RunWorkerAsync()
                ' The connecting screen stays until worker_RunWorkerCompleted closes it.
                frm.ShowDialog()
            Else
                PostConnectionProcessing()
            End If
        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_STARTAPP")
        End Try
    End Sub

    'Purpose : This function is called when the network licence server stops answering. The
    '          main window is covered for _waitTimeBeforeClosingRaptivity seconds and then
    '          closed, which ends the application
    Private Sub TimerExpired(ByVal sender As Object, ByVal e As EventArgs)
        ' ServerTimer may raise this off the UI thread, so both UI steps go through the main
        ' window. ShowDisableForm marshals itself and shows the cover modally. Invoke waits for
        ' that, so CloseMainWindow runs only after the cover closes. Closing the main window ends
        ' its ShowDialog in PostConnectionProcessing, which then releases the licence.
        Try
            frmScreenDisable.WaitTime = _waitTimeBeforeClosingRaptivity
            ShowDisableForm()
            GlobalVars.EverestMainInst.Invoke(New showformdelegate(AddressOf CloseMainWindow))
        Catch exp As Exception
            LogException(exp, "ApplicationController.TimerExpired")
        End Try
    End Sub

    Private Sub CloseMainWindow()
        ' Reached only through Invoke from TimerExpired, so the close runs on the main window's
        ' thread.
        GlobalVars.EverestMainInst.Close()
    End Sub

    Private Sub worker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' Background half of network startup. It reads the licence server's address, links the
        ' licence to the server, starts the server timer and activates packs. It touches no form.
        ' Its outcome reaches PostConnectionProcessing only through gbExitRaptivity and the
        ' licence object, which are read after RunWorkerCompleted.
        Try
            Dim ipFromName As String = String.Empty
            Dim bResult As Boolean = True
            Dim bIsRemote As Boolean = False
            Dim strIP As String
            gbExitRaptivity = False
            _serverSettings = New ServerSettings()
            ' The server description file sits in the all-users data folder under the application
            ' name. Its file name comes from the string resources.
            Dim locationofserver As String = Path.Combine(AllUsersApplicationDataPath, INIManager.ApplicationName)

            _serverSettings.ServerXml = Path.Combine(locationofserver, GetString("SERVER_XML_FILENAME"))
            _serverSettings.ParseServerXML()

            strIP = _serverSettings.IPAddress

            ' A configured machine name wins over the stored IP when it resolves to a non-empty
            ' address. An empty result or an exception from the lookup leaves the stored IP in
            ' use.
            Try
                If (_serverSettings.MachineName <> String.Empty) Then
                    ipFromName = _serverSettings.GetIpAddressFromMachineName(_serverSettings.MachineName)
                    If (ipFromName <> String.Empty) Then
                        strIP = ipFromName
                    End If
                End If
            Catch ex As Exception
                strIP = _serverSettings.IPAddress
            End Try

            bIsRemote = _serverSettings.IsRemote
            ' The licence object shares this server link, so pack activation below and the timer
            ' use the same connection.
            lobjServerRequest = GetSingletonServerObject()
            lObjLicense.ServerRequestManager = lobjServerRequest 'Set here for hybrid purpose

            _serverSettings = Nothing

            ' The timer is created and wired before the server is checked, but it starts only
            ' after the essential pack has been activated.
            serverTimer = New ServerTimer()
            serverTimer.ServerIP = strIP
            serverTimer.ServerRequestManager = lObjLicense.ServerRequestManager
            AddHandler serverTimer.ServerExpired, New ServerTimer.ServerExpiredEventHandler(AddressOf TimerExpired)

            ' The checks must pass in order: the server is running, it reports the essential pack
            ' available, and all local packs deactivate. Any failure sets gbExitRaptivity. On
            ' success the essential pack is activated, licence data reloaded, the timer started,
            ' and the product activated when at least one pack now exists.
            If (lobjServerRequest.IsServerRunning(strIP, bIsRemote)) Then
                If lobjServerRequest.IsRaptivityEssentialAvailable Then
                    If lObjLicense.DeactivateAllPacks() Then
                        lObjLicense.ActivateEssentialPack()
                        lObjLicense.ReloadLicenceData()
                        serverTimer.startServerTimer()
                        If lObjLicense.AnyPackExists Then

                            lObjLicense.ActivateProduct() 'Check if booster pack exists and activate
                            bResult = True
                        Else
                            'Send Appropriate error
                            bResult = False
                        End If
                    Else
                        gbExitRaptivity = True
                    End If
                Else
                    gbExitRaptivity = True
                End If
            Else
                gbExitRaptivity = True
            End If

        Catch ep As Exception
            LogException(ep, "ApplicationController.worker_DoWork")

        End Try

    End Sub

    Private Sub worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' BackgroundWorker raises this on the thread that started it, the UI thread, so closing
        ' the form is allowed here. Closing the connecting screen lets the ShowDialog in STARTAPP
        ' end. Startup continues in PostConnectionProcessing, which is called even if closing the
        ' screen threw.
        Try
            If Not frm Is Nothing Then
                frm.Close()
                frm.Dispose()
                frm = Nothing
            End If
        Catch exp As Exception
            LogException(exp, "ApplicationController.worker_RunWorkerCompleted")
        End Try
        PostConnectionProcessing()
    End Sub

    Public Sub ShowDisableForm()
        ' Marshals itself. Off the UI thread, it invokes itself on the main window's thread and
        ' waits. On the UI thread, it disables the activate and deactivate menu items and shows
        ' the cover modally, owned by the main window. A new cover object is created on every
        ' entry, including the entry that only marshals.
        frmDisable = New frmScreenDisable
        If GlobalVars.EverestMainInst.InvokeRequired Then
            Dim d As New showformdelegate(AddressOf ShowDisableForm)
            GlobalVars.EverestMainInst.Invoke(d)
        Else

            GlobalVars.EverestMainInst.menuActivate.Enabled = False
            GlobalVars.EverestMainInst.menuDeactivate.Enabled = False
            frmDisable.ShowDialog(GlobalVars.EverestMainInst)

        End If
    End Sub


    ''' <summary>
    ''' Parameterless delegate for Control.Invoke, used by ShowDisableForm and TimerExpired.
    ''' </summary>
    Public Delegate Sub showformdelegate()

    Private Sub PostConnectionProcessing()
        ' Second half of startup, on the UI thread. It prepares menus, views, paths and settings,
        ' starts the licence engine, and makes sure the licence file has a userRegistration
        ' attribute. It then shows either the registration dialog or the main window modally; the
        ' application runs inside that ShowDialog. When the dialog returns, network mode stops the
        ' server timer, deactivates the packs and closes this instance on the server.
        Dim tempXmlDataDoc As XmlDocument
        Dim objLicensingManager As LicensingManager
        Dim lxmlAttribute As XmlAttribute
        tempXmlDataDoc = New XmlDocument()
        objLicensingManager = Nothing
        Dim lxmlNodeList As XmlNodeList
        Dim strFontName As String
        Dim strFontSize As String
        Dim activitypath As String = String.Empty
        If gbExitRaptivity = True Then
            Exit Sub
        End If
        Try

            ' Without the builder installed, the related menu item and start-page link are hidden.
            ' The main window and views are created first when absent.
            If Not _IsCIMBuilderInstalled Then

                If GlobalVars.EverestMainInst Is Nothing Then
                    GlobalVars.EverestMainInst = New EverestMain()
                End If
                If GlobalVars.MenuToolbarViewInst Is Nothing Then
                    GlobalVars.MenuToolbarViewInst = New MenuToolbarView()
                End If
                GlobalVars.MenuToolbarViewInst.HideMyRaptivityMenu()
                If GlobalVars.StartupViewInst Is Nothing Then
                    GlobalVars.StartupViewInst = New StartupView()
                End If
                GlobalVars.StartupViewInst.HideMyRaptivityLink()

            Else
                Dim _plObjFileSystemObject As Object
                ' With the builder installed, five libraries are mirrored from its folder into the
                ' install folder. Each is copied when missing, and replaced when the installed
                ' copy's version compares lower than the builder's. Versions come from the
                ' scripting FileSystemObject's GetFileVersion, called late-bound through
                ' CreateObject.
                Dim lstrRaptivityPath As String = lObjLicense.INIManager.ApplicationInstallPath

                _plObjFileSystemObject = CreateObject("Scripting.FileSystemObject")
                If IO.File.Exists(_CIMBuilderPath & "\" & "CIM Builder.dll") Then
                    If Not IO.File.Exists(lstrRaptivityPath & "CIM Builder.dll") Then
                        IO.File.Copy(_CIMBuilderPath & "\" & "CIM Builder.dll", lstrRaptivityPath & "CIM Builder.dll")
                    End If
                    If _plObjFileSystemObject.GetFileVersion(lstrRaptivityPath & "CIM Builder.dll") < _plObjFileSystemObject.GetFileVersion(_CIMBuilderPath & "\" & "CIM Builder.dll") Then
                        _plObjFileSystemObject.DeleteFile(lstrRaptivityPath & "CIM Builder.dll", True)
                        _plObjFileSystemObject.CopyFile(_CIMBuilderPath & "\" & "CIM Builder.dll", lstrRaptivityPath & "CIM Builder.dll", True)
                    End If
                End If
                'Copying the cim customiser dll to Raptivity folder   
                If IO.File.Exists(_CIMBuilderPath & "\" & "CIM Customization.dll") Then
                    If Not IO.File.Exists(lstrRaptivityPath & "CIM Customization.dll") Then
                        IO.File.Copy(_CIMBuilderPath & "\" & "CIM Customization.dll", lstrRaptivityPath & "CIM Customization.dll")
                    End If
                    If _plObjFileSystemObject.GetFileVersion(lstrRaptivityPath & "CIM Customization.dll") < _plObjFileSystemObject.GetFileVersion(_CIMBuilderPath & "\" & "CIM Customization.dll") Then
                        _plObjFileSystemObject.DeleteFile(lstrRaptivityPath & "CIM Customization.dll", True)
                        _plObjFileSystemObject.CopyFile(_CIMBuilderPath & "\" & "CIM Customization.dll", lstrRaptivityPath & "CIM Customization.dll", True)
                    End If
                End If
                'Copying The CAPICOM DLL
                If IO.File.Exists(_CIMBuilderPath & "\" & "Interop.CAPICOM.dll") Then
                    If Not IO.File.Exists(lstrRaptivityPath & "Interop.CAPICOM.dll") Then
                        IO.File.Copy(_CIMBuilderPath & "\" & "Interop.CAPICOM.dll", lstrRaptivityPath & "Interop.CAPICOM.dll")
                    End If
                    If _plObjFileSystemObject.GetFileVersion(lstrRaptivityPath & "Interop.CAPICOM.dll") < _plObjFileSystemObject.GetFileVersion(_CIMBuilderPath & "\" & "Interop.CAPICOM.dll") Then
                        _plObjFileSystemObject.DeleteFile(lstrRaptivityPath & "Interop.CAPICOM.dll", True)
                        _plObjFileSystemObject.CopyFile(_CIMBuilderPath & "\" & "Interop.CAPICOM.dll", lstrRaptivityPath & "Interop.CAPICOM.dll", True)
                    End If
                End If
                'Copying The My Raptivity Activation Deactivation DLL
                If IO.File.Exists(_CIMBuilderPath & "\" & "MyRaptivityActivationDeactivationSuit.dll") Then
                    If Not IO.File.Exists(lstrRaptivityPath & "MyRaptivityActivationDeactivationSuit.dll") Then
                        IO.File.Copy(_CIMBuilderPath & "\" & "MyRaptivityActivationDeactivationSuit.dll", lstrRaptivityPath & "MyRaptivityActivationDeactivationSuit.dll")
                    End If
                    If _plObjFileSystemObject.GetFileVersion(lstrRaptivityPath & "MyRaptivityActivationDeactivationSuit.dll") < _plObjFileSystemObject.GetFileVersion(_CIMBuilderPath & "\" & "MyRaptivityActivationDeactivationSuit.dll") Then
                        _plObjFileSystemObject.DeleteFile(lstrRaptivityPath & "MyRaptivityActivationDeactivationSuit.dll", True)
                        _plObjFileSystemObject.CopyFile(_CIMBuilderPath & "\" & "MyRaptivityActivationDeactivationSuit.dll", lstrRaptivityPath & "MyRaptivityActivationDeactivationSuit.dll", True)
                    End If
                End If
                'Copying the Elicitus Menu DLL
                If IO.File.Exists(_CIMBuilderPath & "\" & "ElicitusMenu.dll") Then
                    If Not IO.File.Exists(lstrRaptivityPath & "ElicitusMenu.dll") Then
                        IO.File.Copy(_CIMBuilderPath & "\" & "ElicitusMenu.dll", lstrRaptivityPath & "ElicitusMenu.dll")
                    End If
                    If _plObjFileSystemObject.GetFileVersion(lstrRaptivityPath & "ElicitusMenu.dll") < _plObjFileSystemObject.GetFileVersion(_CIMBuilderPath & "\" & "ElicitusMenu.dll") Then
                        _plObjFileSystemObject.DeleteFile(lstrRaptivityPath & "ElicitusMenu.dll", True)
                        _plObjFileSystemObject.CopyFile(_CIMBuilderPath & "\" & "ElicitusMenu.dll", lstrRaptivityPath & "ElicitusMenu.dll", True)
                    End If
                End If
                _plObjFileSystemObject = Nothing

            End If
            objLicensingManager = New LicensingManager()
            ' Trial mode hides the same menu item and link as a missing builder, whatever the
            ' builder state.
            If lObjLicense.Mode.ToLower.Equals("trial") Then
                If GlobalVars.EverestMainInst Is Nothing Then
                    GlobalVars.EverestMainInst = New EverestMain()
                End If
                If GlobalVars.MenuToolbarViewInst Is Nothing Then
                    GlobalVars.MenuToolbarViewInst = New MenuToolbarView()
                End If
                GlobalVars.MenuToolbarViewInst.HideMyRaptivityMenu()
                If GlobalVars.StartupViewInst Is Nothing Then
                    GlobalVars.StartupViewInst = New StartupView()
                End If
                GlobalVars.StartupViewInst.HideMyRaptivityLink()
            End If
            ' Paths must be set before anything below uses _EverestPath or _EverestPathNew. On
            ' failure a message is shown and startup stops with no main window.
            If SetPathVars() = False Then

                MsgBox(GetString("ErrorStartApplication_Message"), MsgBoxStyle.Question, INIManager.ApplicationName)
                Exit Sub
            End If

            ' CInt throws on a missing or non-numeric setting. The outer handler logs it, and
            ' startup ends there.
            GlobalVars.AllowedInteractivityCount = CInt(GetConfigString("InteractivityCount"))

            If GlobalVars.EverestMainInst Is Nothing Then
                GlobalVars.EverestMainInst = New EverestMain()
            End If
            Dim filepath As String
            filepath = lObjLicense.INIManager.ApplicationInstallPath & "\" & "Menu.dat"
            ' Menu.dat in the install folder decides whether the integrator entry is offered. The
            ' menu item is hidden in both cases; the start-page link is hidden only when the file
            ' is absent.
            If System.IO.File.Exists(filepath) Then
                ToShowMyRaptivityIntegrator = True
            Else
                _ToShowMyRaptivityIntegrator = False
            End If

            If GlobalVars.MenuToolbarViewInst Is Nothing Then
                GlobalVars.MenuToolbarViewInst = New MenuToolbarView()

            End If
            GlobalVars.MenuToolbarViewInst.HideMyRaptivityIntegratorMenu()

            _HelpFileName = _EverestPath & "Help\" & "Raptivity.chm"
            If _ToShowMyRaptivityIntegrator = False Then
                If GlobalVars.StartupViewInst Is Nothing Then
                    GlobalVars.StartupViewInst = New StartupView()
                End If
                GlobalVars.StartupViewInst.HideMyRaptivityIntegratorLink()
            End If

            GlobalVars.InteractivityManagerInst = New InteractivityManagerModel()
            GlobalVars.InteractivityManagerInst.GetRecentInteractivities()
            If GlobalVars.MenuToolbarViewInst Is Nothing Then
                GlobalVars.MenuToolbarViewInst = New MenuToolbarView()
            End If
            GlobalVars.MenuToolbarViewInst.Load()
            If GlobalVars.StartupViewInst Is Nothing Then
                GlobalVars.StartupViewInst = New StartupView()
            End If
            GlobalVars.StartupViewInst.Load()
            If Not (StrComp(Trim(interactivityName), "", CompareMethod.Text) = 0) Then
                GlobalVars.ApplicationControllerInst.SelectedInteractivity = Trim(interactivityName)
                GlobalVars.MenuToolbarViewInst.SeletedInteractivity = Trim(interactivityName)
            End If
            Cursor.Current = Cursors.Arrow

            ' Each font setting is applied only when non-empty; otherwise the main window keeps
            ' its own value.
            strFontName = GetConfigString("TextFontName")
            If Not StrComp(strFontName, "") = 0 Then

                GlobalVars.EverestMainInst.TextFontName = strFontName
            End If
            strFontSize = GetConfigString("TextFontSize")
            If Not StrComp(strFontSize, "") = 0 Then
                GlobalVars.EverestMainInst.TextFontSize = strFontSize
            End If

            activitypath = (INIManager.ApplicationInstallPath & "\" & INIManager.ConfigFileName)

            GetGlobalSettingsFromFile(EverestMain.GlobalFontObjects, activitypath)

            ' If the licence engine does not start, the method returns without showing any window.
            If Not lObjLicense.StartLicenceEngine(gsStatusMsg) Then
                Exit Sub
            End If

            ' Only the first LINFO element is used. A licence without one throws on
            ' lxmlNodeList(0), and the error is logged.
            tempXmlDataDoc = LoadLicenseXML(LicenceFilePath)
            lxmlNodeList = tempXmlDataDoc.GetElementsByTagName("LINFO")

            ' A missing userRegistration attribute is added as "False" and the file rewritten. The
            ' document is saved as plain XML, then its XML and the same path go to EncryptLicense.
            ' Every licence therefore reaches the check below with the attribute present.
            If lxmlNodeList(0).Attributes.GetNamedItem("userRegistration") Is Nothing Then

                lxmlAttribute = tempXmlDataDoc.CreateAttribute("userRegistration")
                lxmlAttribute.Value = "False"
                lxmlNodeList(0).Attributes.Append(lxmlAttribute)

                tempXmlDataDoc.Save(LicenceFilePath)
                lobjEncryptDecrypt = New FusionCryptoLayer.FusionCryptography()
                If IsNothing(lobjEncryptDecrypt) = True Then
                    Exit Sub
                End If
                lobjEncryptDecrypt.EncryptLicense(tempXmlDataDoc.OuterXml, LicenceFilePath)

            End If
            ' Unregistered ("False"): the mode and serial key are kept in shared variables (the
            ' usage reporting reads serialKey later). The file is rewritten and encrypted as
            ' above, and the registration dialog is shown instead of the main window. Any other
            ' value shows the main window modally.
            If lxmlNodeList(0).Attributes.GetNamedItem("userRegistration").Value.Equals("False") Then
                licenseMode = lxmlNodeList(0).Attributes.GetNamedItem("mode").Value
                lxmlNodeList = Nothing
                serialKey = tempXmlDataDoc.SelectSingleNode("//LINFO/SerialKey").ChildNodes(0).Value
                lxmlNodeList = Nothing

                tempXmlDataDoc.Save(LicenceFilePath)
                lobjEncryptDecrypt = New FusionCryptoLayer.FusionCryptography()
                If IsNothing(lobjEncryptDecrypt) = True Then
                    Exit Sub
                End If
                lobjEncryptDecrypt.EncryptLicense(tempXmlDataDoc.OuterXml, LicenceFilePath)
                My.Forms.frmUserRegistration.ShowDialog()
            Else
                GlobalVars.EverestMainInst.ShowDialog()
            End If
            ' Runs after the modal window closes. The timer is paused and destroyed first, so it
            ' does not raise ServerExpired while the packs are deactivated and the server instance
            ' closed.
            If lObjLicense.CheckLicenseMode(License.Licensetype.DesktopAnywhere) Then

                If Not IsNothing(serverTimer) Then
                    serverTimer.pauseTimer()
                    serverTimer.DestroyTimer()
                    serverTimer = Nothing
                End If
                lObjLicense.DeactivateAllPacks()
                lObjLicense.ReloadLicenceData()

                lobjServerRequest.CloseRaptivityInstance()

                lobjServerRequest = Nothing

            End If

        Catch exp As Exception
            LogException(exp, "ApplicationController.PostConnectionProcessing")

        Finally
            If Not IsNothing(objLicensingManager) Then
                objLicensingManager = Nothing
            End If
        End Try

    End Sub
    'Purpose : This fucntion clears the read-only flag of all files in a folder tree
    'Parameters : Dir
    'Returns :none
    'Date: 7/08/2007
    Sub ProcessTree(ByVal Dir As String)
        ' Clears the read-only attribute on every file below Dir, depth first, so a following
        ' recursive delete does not throw on them. Per-file and per-subfolder errors are swallowed
        ' so one locked item does not stop the rest; a failure listing Dir itself reaches the
        ' caller. Example: attributes ReadOnly and Archive (1 + 32 = 33) And Not ReadOnly leave
        ' 32.
        Dim dirInfo As New IO.DirectoryInfo(Dir)

        Dim files() As IO.FileInfo = dirInfo.GetFiles("*.*")
        'sets all dir and subdir files to readwrite 

        Dim subdirs() As IO.DirectoryInfo = dirInfo.GetDirectories("*.*")
        For Each objFile As IO.FileInfo In files
            Try
                If (objFile.Attributes And IO.FileAttributes.ReadOnly) <> 0 Then
                    objFile.Attributes = objFile.Attributes And Not IO.FileAttributes.ReadOnly
                    'file is now read/write enabled
                End If
            Catch
            End Try


        Next
        For Each objDir As IO.DirectoryInfo In subdirs
            Try
                ProcessTree(objDir.FullName)
            Catch
            End Try
        Next
    End Sub
    'Purpose : This fucntion is to show startup screen
    'Parameters : none
    'Returns :none
    'Date: 18/8/2004
    Public Sub ProcessCommand_SHOWSTARTUP()
        ' Returns the main window to the start page. The interactivity menu is unloaded and the
        ' editor view hidden (created and loaded first if absent). The start page is shown and
        ' positioned, the heading reset to "Interactivities" with no name, and the settings view
        ' cleared. Views are created on demand, so this can run before any interactivity was
        ' opened.
        Try
            If GlobalVars.MenuToolbarViewInst Is Nothing Then
                GlobalVars.MenuToolbarViewInst = New MenuToolbarView()
            End If
            GlobalVars.MenuToolbarViewInst.UnLoadInteractivityMenu()
            If GlobalVars.InteractivityEditorViewInst Is Nothing Then
                GlobalVars.InteractivityEditorViewInst = New InteractivityEditorView()
                GlobalVars.InteractivityEditorViewInst.Load()
            End If
            GlobalVars.InteractivityEditorViewInst.Hide()
            If GlobalVars.StartupViewInst Is Nothing Then
                GlobalVars.StartupViewInst = New StartupView()
            End If

            GlobalVars.StartupViewInst.Visible()
            GlobalVars.StartupViewInst.SetPosition()
            GlobalVars.EverestMainInst.Update()
            If GlobalVars.CorePanelViewObject Is Nothing Then
                GlobalVars.CorePanelViewObject = New CorePanelView()
            End If
            GlobalVars.CorePanelViewObject.EditorHeadingText = "Interactivities"
            GlobalVars.CorePanelViewObject.SetEditorHeadingText()
            GlobalVars.CorePanelViewObject.InteractivityName = ""
            GlobalVars.CorePanelViewObject.SetInteractivityName()

            GlobalVars.CorePanelViewObject.EditorHeadingPanelState(True)
            If GlobalVars.InteractivitySettingViewInst Is Nothing Then
                GlobalVars.InteractivitySettingViewInst = New InteractivitySettingView()
                GlobalVars.InteractivitySettingViewInst.Load()
            End If

            GlobalVars.InteractivitySettingViewInst.ClearAll()
        Catch exp As Exception
            LogException(exp, "ApplicationController.processCommand_SHOWSTARTUP")
        Finally
        End Try
    End Sub
    Private Sub CheckForXMLImportExport(ByVal strIntFile As String)
        ' Takes the path of an interactivity file. It reads the activity description, sets the
        ' shared import/export flag and pack facts, marks older interactions of certain packs
        ' HTML5-enabled, and ensures a player file exists in Activities. The description is the
        ' .dat named after the file in Activities, or the .dll of that name when no .dat exists:
        ' D:\W\Q\Q.int gives D:\W\Q\Activities\Q.dat. Missing attributes leave the shared
        ' variables as they were.
        Dim strHomePath As String
        Dim strTargetUrl As String
        Dim IMLogicalName As String
        Dim objICInteractivity As InteractivityModel
        Dim isExportEnabled As Boolean
        Dim isImportEnabled As Boolean
        Dim strInteractivityName As String
        Dim strInteractivityPath As String = String.Empty
        Dim strLogicalName As String = String.Empty
        Try
            strInteractivityPath = Path.Combine(Path.GetDirectoryName(strIntFile) & "\Activities", Path.GetFileNameWithoutExtension(strIntFile) & ".dat")
            If Not File.Exists(strInteractivityPath) Then
                strInteractivityPath = Path.ChangeExtension(strInteractivityPath, ".dll")
            End If
            Dim strImExportNode As Xml.XmlNode
            Dim lxmlDocument As XmlDocument
            lxmlDocument = LoadXML(strInteractivityPath)
            Dim attrnode As XmlAttribute
            ' LoadXML may return Nothing. Then only the player-file step below runs, with
            ' strLogicalName still empty and packName left from before.
            If lxmlDocument IsNot Nothing Then
                strImExportNode = lxmlDocument.DocumentElement.SelectSingleNode("//Interaction")
                If strImExportNode IsNot Nothing Then
                    ' importexportflag must parse as a Boolean; an unparsable value leaves import
                    ' disabled.
                    If strImExportNode.Attributes("importexportflag") IsNot Nothing Then
                        Boolean.TryParse(strImExportNode.Attributes("importexportflag").Value, isImportEnabled)
                    End If
                    If strImExportNode.Attributes("pack") IsNot Nothing Then
                        ' Export needs the pack named by the pack attribute to be activated in the
                        ' licence.
                        isExportEnabled = LicenseObject.isPackActivated(strImExportNode.Attributes("pack").Value, True)
                        packName = strImExportNode.Attributes("pack").Value
                    End If
                    If strImExportNode.Attributes("version") IsNot Nothing Then
                        InteractionVersion = CDbl(strImExportNode.Attributes("version").Value)
                    End If
                    If strImExportNode.Attributes("name") IsNot Nothing Then
                        InteractionName = strImExportNode.Attributes("name").Value
                    End If
                End If
                strLogicalName = strImExportNode.Attributes("codebase").Value

                ' Import/export is offered only when both the flag and the pack activation hold.
                ' LOADINTERACTIVITY uses this to enable or disable the Export menu.
                IsXMLImportExportEnabled = isImportEnabled And isExportEnabled


                ' Interactions older than 7.0 from the seven listed packs, compared lower-case,
                ' qualify for the HTML5 upgrade. The first-listed pack qualifies directly. The
                ' others qualify only when the licence has a pack of exactly that name with a
                ' version above 7.0. Example: version 6.5 of a listed pack licensed at 7.5
                ' qualifies; licensed at 7.0 it does not.
                If InteractionVersion < 7.0 And (packName.ToString().ToLower = "it pack" Or packName.ToString().ToLower = "raptivity simulations turbopack" Or packName.ToString().ToLower = "raptivity booster pack 1" Or packName.ToString().ToLower = "raptivity mindplay turbopack" Or packName.ToString().ToLower = "raptivity wordplay turbopack" Or packName.ToString().ToLower = "raptivity 3d turbopack" Or packName.ToString().ToLower = "raptivity games turbopack") Then
                    Dim check As Boolean = False
                    If packName.ToString().ToLower <> "it pack" Then
                        For Each pck As REnginePermitManager.Pack In LicenseObject.PackList

                            If pck.PackName.Equals(packName) = True And Convert.ToDouble(pck.PackVersion) > 7.0 Then
                                check = True
                                Exit For
                            End If
                        Next

                    Else
                        check = True
                    End If
                    If check = True Then

                        ' The Interaction node gets ishtml5enabled="true". The whole description
                        ' is then written back encrypted, through EncryptIDX, to the path it was
                        ' read from.
                        attrnode = lxmlDocument.CreateAttribute("ishtml5enabled")
                        attrnode.Value = "true"
                        strImExportNode.Attributes.Append(attrnode)
                        lobjEncryptDecrypt = New FusionCryptoLayer.FusionCryptography()
                        If IsNothing(lobjEncryptDecrypt) = True Then
                            Exit Sub
                        End If
                        lobjEncryptDecrypt.EncryptIDX(lxmlDocument.OuterXml, strInteractivityPath)

                    End If
                    ' The HTML5 files are copied next to the interactivity for every interaction
                    ' of the listed packs, whether or not the check above passed. Copy errors are
                    ' ignored.
                    Try
                        objICInteractivity = New InteractivityModel()
                        objICInteractivity.IsHTML5Enabled = True
                        objICInteractivity.InteractivitySWF = strImExportNode.Attributes("codebase").Value
                        objICInteractivity.CopyHtml5Files(Path.GetDirectoryName(strIntFile))
                        objICInteractivity = Nothing
                    Catch exp As Exception
                    End Try

                Else
                    strInteractivityName = strImExportNode.Attributes("name").Value
                    ' Outside those packs, only an interaction named GLOSSARY (any case) older
                    ' than 7.0 gets the same attribute, encrypted write and file copy.
                    If (InteractionVersion < 7.0 And UCase(strInteractivityName) = "GLOSSARY") Then
                        attrnode = lxmlDocument.CreateAttribute("ishtml5enabled")
                        attrnode.Value = "true"
                        strImExportNode.Attributes.Append(attrnode)
                        lobjEncryptDecrypt = New FusionCryptoLayer.FusionCryptography()
                        If IsNothing(lobjEncryptDecrypt) = True Then
                            Exit Sub
                        End If
                        lobjEncryptDecrypt.EncryptIDX(lxmlDocument.OuterXml, strInteractivityPath)
                        Try
                            objICInteractivity = New InteractivityModel()
                            objICInteractivity.IsHTML5Enabled = True
                            objICInteractivity.InteractivitySWF = strImExportNode.Attributes("codebase").Value
                            objICInteractivity.CopyHtml5Files(Path.GetDirectoryName(strIntFile))
                            objICInteractivity = Nothing
                        Catch exp As Exception
                        End Try

                    End If
                End If
            End If

            ' The player file is expected beside the description: Activities\, then the codebase
            ' name without extension, AS3AppendString and .swf. A copy is sought in the installed
            ' interactivities folder only when that file is missing.
            strHomePath = Path.GetDirectoryName(strIntFile) & "\Activities\" & Path.GetFileNameWithoutExtension(strLogicalName) & AS3AppendString & ".swf"
            If Not File.Exists(strHomePath) Then

                ' The source pack folder is chosen by name, compared case-sensitively here. The
                ' first-listed pack takes the first of three install folders that exists; the
                ' third is taken without checking. The two HTML5 pack names take whichever of
                ' their folders exists, else the pack name itself. Any other pack uses its own
                ' name.
                If packName.Equals("IT Pack") Then
                    If System.IO.Directory.Exists(ApplicationInstallPath & "\IM_Packs\Raptivity Essential Pack\Flash" & AS3AppendString) Then
                        IMLogicalName = "Raptivity Essential Pack"
                    ElseIf System.IO.Directory.Exists(ApplicationInstallPath & "\IM_Packs\Raptivity Zest Software\Flash" & AS3AppendString) Then
                        IMLogicalName = "Raptivity Zest Software"
                    Else
                        IMLogicalName = "Raptivity HTML5 Starter Pack"
                    End If
                ElseIf packName.Equals("Raptivity HTML5 Pack") Or packName.Equals("Raptivity HTML5 TurboPack") Then
                    If System.IO.Directory.Exists(ApplicationInstallPath & "\IM_Packs\Raptivity HTML5 Pack") Then
                        IMLogicalName = "Raptivity HTML5 Pack"
                    ElseIf System.IO.Directory.Exists(ApplicationInstallPath & "\IM_Packs\Raptivity HTML5 TurboPack") Then
                        IMLogicalName = "Raptivity HTML5 TurboPack"
                    Else
                        IMLogicalName = packName
                    End If
                Else

                    IMLogicalName = packName
                End If
                ' The codebase file name is tried first. Failing that, ReplaceIMName maps it to
                ' another name for that pack, which is tried with .swf appended. Nothing is copied
                ' if neither file exists, and the copy cannot collide because the target was just
                ' found missing.
                If File.Exists(INIManager.InteractivitesFolder & "\" & IMLogicalName & "\Flash" & AS3AppendString & "\" & strLogicalName) Then
                    System.IO.File.Copy(INIManager.InteractivitesFolder & "\" & IMLogicalName & "\Flash" & AS3AppendString & "\" & strLogicalName, strHomePath)
                Else
                    objICInteractivity = New InteractivityModel()
                    strTargetUrl = objICInteractivity.ReplaceIMName(IMLogicalName, strLogicalName)

                    strTargetUrl = strTargetUrl & ".swf"


                    If File.Exists(INIManager.InteractivitesFolder & "\" & IMLogicalName & "\Flash" & AS3AppendString & "\" & strTargetUrl) Then
                        System.IO.File.Copy(INIManager.InteractivitesFolder & "\" & IMLogicalName & "\Flash" & AS3AppendString & "\" & strTargetUrl, strHomePath)
                    End If


                End If
            End If
        Catch exp As Exception
            LogException(exp, "ApplicationController.CheckForXMLImportExport")
        End Try
    End Sub
    'Purpose : This fucntion to load interactivity
    'Parameters : none
    'Returns :none
    'Date: 18/8/2004 Modified  on 4/11/2006Modified on 24/10/2006
    Private Sub ProcessCommand_LOADINTERACTIVITY()
        ' Opens _SelectedInteractivity, an interactivity file path, into the editor. If the
        ' model's details cannot be read, an error is shown. An already open piece has its views
        ' brought back unless it is already on screen. Otherwise its folder becomes the model's
        ' folder, the views are loaded, older files upgraded and the path added to the opened
        ' list. Both branches then refresh the recent list for saved pieces and embed the detailed
        ' editor.
        Dim startValue As Boolean
        Dim strPath As String
        Dim arrPath As String()
        startValue = True
        Try
            If GlobalVars.CorePanelViewObject Is Nothing Then
                GlobalVars.CorePanelViewObject = New CorePanelView()
            End If
            GlobalVars.CorePanelViewObject.MainSplitState(True)
            If GlobalVars.InteractivityInst Is Nothing Then
                GlobalVars.InteractivityInst = New InteractivityModel()
            End If
            ' As for a new interactivity (a recent file may be the first thing opened): GetDetails
            ' reads through the interaction manager, and the editor checks the packs through it.
            If GlobalVars.InteractionManager Is Nothing Then GlobalVars.InteractionManager = New InteractionManager(GetSingletonINIObject())
            GlobalVars.InteractionManager.LicenseObject = lObjLicense
            ' The model reads from InteractivityPath, so it is set before the import/export check
            ' and GetDetails.
            GlobalVars.InteractivityInst.InteractivityPath = _SelectedInteractivity
            ' Reset first, so a failed or partial check leaves export disabled.
            IsXMLImportExportEnabled = False
            'Check if IM at _SelectedInteractivity is HTML5 enabled only then update this variable
            CheckForXMLImportExport(_SelectedInteractivity)
            ' Nothing is changed yet: the editor asks to save on closing only after a change, which
            ' sets SavedImClose to "0" (and makes the piece unsaved); until then it closes without saving.
            REngineCustomization.Utils.SavedImClose = CONST_NO
            REngineCustomization.Utils.SaveFlag = "no"
            ' Every load starts with the fit-to-view option selected in the editor.
            REngineCustomization.Utils.FittoViewRadioButton.Checked = True
            If GlobalVars.InteractivityInst.GetDetails() = True Then
                If GlobalVars.MenuToolbarViewInst Is Nothing Then
                    GlobalVars.MenuToolbarViewInst = New MenuToolbarView()
                End If
                GlobalVars.MenuToolbarViewInst.LoadInteractivityMenu()


                Dim blnResult As Boolean
                blnResult = False
                ' Already-open branch: the piece is shown again without reloading its files or
                ' adding it to the opened list a second time.
                If CheckOpenedInteractivity() Then

                    GlobalVars.StartupViewInst.Hide()


                    If GlobalVars.InteractivityEditorViewInst Is Nothing Then
                        GlobalVars.InteractivityEditorViewInst = New InteractivityEditorView()
                        GlobalVars.InteractivityEditorViewInst.Load()
                    End If

                    GlobalVars.InteractivityEditorViewInst.SelectedInteracivity = _SelectedInteractivity
                    GlobalVars.InteractivityEditorViewInst.SetInteractivityHeightWidth()
                    GlobalVars.InteractivityEditorViewInst.SetInteractivityHeightWidthInDat()
                    If GlobalVars.InteractivityExplorerViewInst Is Nothing Then
                        GlobalVars.InteractivityExplorerViewInst = New InteractivityExplorerView()
                        GlobalVars.InteractivityExplorerViewInst.Load()
                        GlobalVars.InteractivityExplorerViewInst.Show()
                    End If

                    ' A piece older than 7.6 needs its pack installed; for example, 7.5 with the
                    ' pack missing stops here. A message is shown, the editor selection cleared,
                    ' the update panel brought forward and SavedImClose set to Yes. The method
                    ' then leaves before the embedded editor is rebuilt.
                    If CDbl(GlobalVars.InteractivityInst.InteractivityVersion) < 7.6 Then
                        If Utils.CheckIfPackInstalled(GlobalVars.InteractivityInst.PackName) = False Then
                            MsgBox(Utils.GetString("str217") & GlobalVars.InteractivityInst.PackName & Utils.GetString("str218"), MsgBoxStyle.Information, Utils.ApplicationName)
                            GlobalVars.InteractivityEditorViewInst.SelectedInteracivity = Nothing
                            GlobalVars.EverestMainInst.pnlUpdateScreen.Visible = True
                            GlobalVars.EverestMainInst.pnlUpdateScreen.BringToFront()
                            REngineCustomization.Utils.SavedImClose = CONST_YES
                            Exit Sub
                        End If
                    End If


                    ' blnResult is True only when the explorer already selects this same path
                    ' (case-insensitive) and the editor panel is visible. Then nothing needs
                    ' doing, and the method returns before the recent-list update and the editor
                    ' rebuild.
                    If Not GlobalVars.InteractivityExplorerViewInst.SelectedInteracivity.ToLower.Equals(_SelectedInteractivity.ToLower) Then
                        blnResult = False
                    Else
                        If GlobalVars.EverestMainInst.pnlDCContainer.Visible = False Then
                            blnResult = False
                        Else
                            blnResult = True
                        End If
                    End If

                    If blnResult = False Then
                        GlobalVars.InteractivityExplorerViewInst.SelectedInteracivity = _SelectedInteractivity


                        If GlobalVars.InteractivitySettingViewInst Is Nothing Then
                            GlobalVars.InteractivitySettingViewInst = New InteractivitySettingView()
                            GlobalVars.InteractivitySettingViewInst.Load()
                            GlobalVars.InteractivitySettingViewInst.Show()
                        End If

                        GlobalVars.InteractivitySettingViewInst.SwfHeight = CInt(GlobalVars.InteractivityInst.swfHeight)
                        GlobalVars.InteractivitySettingViewInst.SwfWidth = CInt(GlobalVars.InteractivityInst.swfWidth)

                        GlobalVars.InteractivitySettingViewInst.Height = GlobalVars.InteractivityInst.InteractivityHeight
                        GlobalVars.InteractivitySettingViewInst.Width = GlobalVars.InteractivityInst.InteractivityWidth
                        GlobalVars.InteractivitySettingViewInst.Left = GlobalVars.InteractivityInst.InteractivityLeft
                        GlobalVars.InteractivitySettingViewInst.Top = GlobalVars.InteractivityInst.InteractivityTop


                        GlobalVars.InteractivitySettingViewInst.ShowValues()
                        GlobalVars.InteractivityExplorerViewInst.SelectTreeNode()

                        If GlobalVars.CorePanelViewObject Is Nothing Then
                            GlobalVars.CorePanelViewObject = New CorePanelView()
                        End If
                        GlobalVars.CorePanelViewObject.EditorHeadingText = GetString("InteractivityViewerText")
                        GlobalVars.CorePanelViewObject.SetEditorHeadingText()

                        GlobalVars.CorePanelViewObject.InteractivityName = GlobalVars.InteractivityInst.InteractivityName
                        GlobalVars.CorePanelViewObject.SetInteractivityName()

                        GlobalVars.CorePanelViewObject.BottomPanelState(True)
                        GlobalVars.CorePanelViewObject.EditorHeadingPanelState(True)

                        ' Status 1 marks the piece as saved, and the customization library
                        ' receives the same status.
                        GlobalVars.InteractivityInst.InteractivityStatus = 1
                        REngineCustomization.Utils.InteractivitySavedStatus = GlobalVars.InteractivityInst.InteractivityStatus
                        GlobalVars.InteractivityEditorViewInst.ShowInteractivity()

                        GlobalVars.InteractivityEditorViewInst.SetLocatinOfInteractivity()

                    Else
                        Exit Sub
                    End If
                Else
                    GlobalVars.StartupViewInst.Hide()


                    ' Turns the file path into its folder path: the last \-separated part is
                    ' removed, then the trailing backslash. Example: D:\Work\Quiz2\Quiz2.int loses
                    ' Quiz2.int to leave D:\Work\Quiz2\, and Remove leaves D:\Work\Quiz2. From
                    ' here on _SelectedInteractivity holds the folder; the file path stays in
                    ' InteractivityInst.InteractivityPath.
                    strPath = _SelectedInteractivity
                    arrPath = strPath.Split("\"c)

                    ' gets the path of _SelectedInteractivity
                    _SelectedInteractivity = _SelectedInteractivity.Replace(arrPath(arrPath.Length - 1), "")
                    'For Remove last folder path 
                    _SelectedInteractivity = _SelectedInteractivity.Remove(_SelectedInteractivity.Length - 1, 1)

                    GlobalVars.InteractivityInst.InteractivityFolderPath = _SelectedInteractivity

                    If GlobalVars.InteractivityEditorViewInst Is Nothing Then
                        GlobalVars.InteractivityEditorViewInst = New InteractivityEditorView()

                        GlobalVars.InteractivityEditorViewInst.Load()
                    End If
                    GlobalVars.InteractivityEditorViewInst.SelectedInteracivity = _SelectedInteractivity
                    GlobalVars.InteractivityEditorViewInst.SetInteractivityHeightWidth()
                    GlobalVars.InteractivityEditorViewInst.SetInteractivityHeightWidthInDat()
                    GlobalVars.InteractivityEditorViewInst.UpdateSmallXML()
                    GlobalVars.InteractivityEditorViewInst.UpdateSmallHtmlXML()

                    If GlobalVars.InteractivityExplorerViewInst Is Nothing Then
                        GlobalVars.InteractivityExplorerViewInst = New InteractivityExplorerView()
                        GlobalVars.InteractivityExplorerViewInst.Load()
                        GlobalVars.InteractivityExplorerViewInst.Show()
                    End If
                    GlobalVars.InteractivityExplorerViewInst.SelectedInteracivity = _SelectedInteractivity
                    If GlobalVars.InteractivitySettingViewInst Is Nothing Then


                        GlobalVars.InteractivitySettingViewInst = New InteractivitySettingView()

                        GlobalVars.InteractivitySettingViewInst.Load()
                        GlobalVars.InteractivitySettingViewInst.Show()
                    End If

                    GlobalVars.InteractivitySettingViewInst.SwfHeight = CInt(GlobalVars.InteractivityInst.swfHeight)
                    GlobalVars.InteractivitySettingViewInst.SwfWidth = CInt(GlobalVars.InteractivityInst.swfWidth)
                    GlobalVars.InteractivitySettingViewInst.Height = GlobalVars.InteractivityInst.InteractivityHeight
                    GlobalVars.InteractivitySettingViewInst.Width = GlobalVars.InteractivityInst.InteractivityWidth
                    GlobalVars.InteractivitySettingViewInst.Left = GlobalVars.InteractivityInst.InteractivityLeft
                    GlobalVars.InteractivitySettingViewInst.Top = GlobalVars.InteractivityInst.InteractivityTop

                    GlobalVars.InteractivityExplorerViewInst.AddInteractivity()
                    GlobalVars.InteractivitySettingViewInst.ShowValues()
                    GlobalVars.InteractivityExplorerViewInst.SelectTreeNode()
                    If GlobalVars.CorePanelViewObject Is Nothing Then
                        GlobalVars.CorePanelViewObject = New CorePanelView()
                    End If
                    ' A fresh open sets the main splitter to 230 and shows the left panel. The
                    ' already-open branch leaves both as they are.
                    GlobalVars.CorePanelViewObject.MainSplitPosition = 230
                    GlobalVars.CorePanelViewObject.SetMainSplitPosition()
                    GlobalVars.CorePanelViewObject.EditorHeadingText = GetString("InteractivityViewerText")
                    GlobalVars.CorePanelViewObject.SetEditorHeadingText()
                    GlobalVars.CorePanelViewObject.InteractivityName = GlobalVars.InteractivityInst.InteractivityName
                    GlobalVars.CorePanelViewObject.SetInteractivityName()
                    GlobalVars.CorePanelViewObject.LeftPanelState(True)
                    GlobalVars.CorePanelViewObject.BottomPanelState(True)
                    GlobalVars.CorePanelViewObject.EditorHeadingPanelState(True)

                    If (GlobalVars.InteractionManager Is Nothing) Then
                        GlobalVars.InteractionManager = New InteractionManager(GetSingletonINIObject())
                    End If
                    ' Older interactivity files are upgraded against the program's version before
                    ' the output type, compliance options and HTML5 flag are read from them.
                    GlobalVars.InteractionManager.UpgradeOpenedOldinteractivity(GlobalVars.InteractivityInst.InteractivityFolderPath, GlobalVars.InteractivityInst.InteractivityDLL, GlobalVars.ApplicationControllerInst.EvrestVersion)
                    GlobalVars.InteractivityInst.GetOutputType()
                    GlobalVars.InteractivityInst.GetSFOSCOCompliantOptions()
                    GlobalVars.InteractivityInst.GetHTML5ComplianceFlag()
                    ' The list is created on first use. It holds
                    ' InteractivityInst.InteractivityPath (the file path), which
                    ' CheckOpenedInteractivity compares against on later loads.
                    If GlobalVars.InteractivityManagerInst.OpenedInteractivitiesList Is Nothing Then
                        GlobalVars.InteractivityManagerInst.OpenedInteractivitiesList = New ArrayList()
                    End If
                    GlobalVars.InteractivityManagerInst.OpenedInteractivitiesList.Add(GlobalVars.InteractivityInst.InteractivityPath)
                    GlobalVars.InteractivityEditorViewInst.ShowInteractivity()
                    GlobalVars.InteractivityEditorViewInst.RefreshInteractivity()
                    GlobalVars.InteractivityEditorViewInst.SetLocatinOfInteractivity()

                    GlobalVars.InteractivityInst.SavePath()

                End If
            Else

                MsgBox(GetString("ErrorFileOpen_Message"), MsgBoxStyle.Critical, INIManager.ApplicationName)
            End If

            ' The library's temp folder is removed after every load that gets this far, whether
            ' the details were read or not. Directory.Exists returns False for a Nothing path, so
            ' an unset path is skipped.
            If System.IO.Directory.Exists(REngineCustomization.Utils.mstrTempFolderPath) Then
                System.IO.Directory.Delete(REngineCustomization.Utils.mstrTempFolderPath, True)
            End If
            Try
                ' Only a saved piece (status 1) goes into the recent list and may enable Export;
                ' an untitled one always has Export disabled. Errors here are ignored so they do
                ' not stop the editor from being shown.
                If GlobalVars.InteractivityInst.InteractivityStatus = 1 Then
                    GlobalVars.InteractivityManagerInst.UpdateRecentInteractivitiesFile()
                    GlobalVars.InteractivityManagerInst.GetRecentInteractivities()

                    GlobalVars.MenuToolbarViewInst.UpdateRecentMenu()

                    If IsXMLImportExportEnabled Then
                        GlobalVars.EverestMainInst.mnuExport.Enabled = True
                    Else
                        GlobalVars.EverestMainInst.mnuExport.Enabled = False
                    End If
                Else
                    GlobalVars.EverestMainInst.mnuExport.Enabled = False
                End If
            Catch ex As Exception
            End Try

            Cursor.Current = Cursors.WaitCursor
            ' The editor's display name is the last part of _SelectedInteractivity without
            ' extension. After a fresh open, that is the folder's name.
            REngineCustomization.Utils.InteractivityName = GetName(ParseFileName(_SelectedInteractivity))
            ShowCustomizationEditor()

            Cursor.Current = Cursors.Arrow
            Exit Sub
        Catch ex As System.Reflection.TargetInvocationException
            MessageBox.Show(GetString("Everest") & GetString("FlashPlayerCheck"), GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_LOADINTERACTIVITY")
        Finally
            Cursor.Current = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Shows the detailed editor of the open interactivity in the main window (pnlDCContainer), as a
    ''' load does, and as Detailed Customization of the menu and toolbar does again. Errors go to
    ''' the caller (a load reports a missing Flash player).
    ''' </summary>
    Public Sub ShowCustomizationEditor()
        ' Two cases rebuild the editor: an empty panel, or a panel holding only the form named
        ' frmInteractionEditor, which is closed and removed first. Any other panel content is left
        ' as is. In every case, InteractionEditorClose is attached at the end to the picClose
        ' picture box of the form gfrmInteractivityEditor then holds.
        If (GlobalVars.EverestMainInst.pnlDCContainer.Controls.Count = 0) Then
            If (GlobalVars.InteractivityEditorViewInst.DetailedCustomization()) Then
                GlobalVars.EverestMainInst.pnlDCContainer.Visible = True
                ' TopLevel must be False before the form goes into the panel's Controls, because
                ' Windows Forms refuses to parent a top-level form.
                REngineCustomization.Utils.gfrmInteractivityEditor.TopLevel = False
                REngineCustomization.Utils.gfrmInteractivityEditor.Left = 0
                REngineCustomization.Utils.gfrmInteractivityEditor.Top = 0
                GlobalVars.EverestMainInst.pnlDCContainer.Controls.Add(REngineCustomization.Utils.gfrmInteractivityEditor)
                REngineCustomization.Utils.IsHTML5Enabled = GlobalVars.InteractivityInst.IsHTML5Enabled
                REngineCustomization.Utils.gfrmInteractivityEditor.Show()
                GlobalVars.EverestMainInst.pnlUpdateScreen.Visible = False
                GlobalVars.EverestMainInst.pnlDCContainer.BringToFront()
                RaptivityToolstripMenu.InvisibleToolstripbuttons(True)

            End If
        ElseIf GlobalVars.EverestMainInst.pnlDCContainer.Controls.Count = 1 And GlobalVars.EverestMainInst.pnlDCContainer.Controls.Item(0).Name = "frmInteractionEditor" Then
            ' The old form is closed and removed before DetailedCustomization is asked for a new
            ' one, so the panel does not end up holding two editors.
            REngineCustomization.Utils.gfrmInteractivityEditor.Close()
            REngineCustomization.Utils.gfrmInteractivityEditor.Left = 0
            REngineCustomization.Utils.gfrmInteractivityEditor.Top = 0
            GlobalVars.EverestMainInst.pnlDCContainer.Controls.Remove(REngineCustomization.Utils.gfrmInteractivityEditor)
            If (GlobalVars.InteractivityEditorViewInst.DetailedCustomization()) Then
                GlobalVars.EverestMainInst.pnlDCContainer.Visible = True
                REngineCustomization.Utils.gfrmInteractivityEditor.TopLevel = False
                GlobalVars.EverestMainInst.pnlDCContainer.Controls.Add(REngineCustomization.Utils.gfrmInteractivityEditor)
                REngineCustomization.Utils.IsHTML5Enabled = GlobalVars.InteractivityInst.IsHTML5Enabled
                REngineCustomization.Utils.gfrmInteractivityEditor.Show()
                GlobalVars.EverestMainInst.pnlUpdateScreen.Visible = False
                GlobalVars.EverestMainInst.pnlDCContainer.BringToFront()
                RaptivityToolstripMenu.InvisibleToolstripbuttons(True)

            End If
        End If
        ' picClose is looked up by name on the editor form. If it is absent, myPictureBox is
        ' Nothing and AddHandler throws to the caller. The handler is added on each call.
        Dim myPictureBox As PictureBox = CType(REngineCustomization.Utils.gfrmInteractivityEditor.Controls.Item("picClose"), PictureBox)


        AddHandler myPictureBox.Click, AddressOf InteractionEditorClose
    End Sub


    Private Sub ProcessCommand_OPENMYRAPTIVITYEXPLORER()
        ' Shows the start page first when it is hidden. The explorer view is created on first use,
        ' then loaded and shown on every call.
        Try
            If Not GlobalVars.StartupViewInst.StartUpFormObject.Visible Then
                ProcessCommand_SHOWSTARTUP()
            End If
            If GlobalVars.MyRaptivityExplorerViewInst Is Nothing Then
                GlobalVars.MyRaptivityExplorerViewInst = New MyRaptivityExplorerView()
            End If
            GlobalVars.MyRaptivityExplorerViewInst.Load()
            GlobalVars.MyRaptivityExplorerViewInst.Show()
        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_OPENMYRAPTIVITYEXPLORER")
        End Try
    End Sub
    'Purpose : This function is to get help from iB for that intvty which user has clicked at from myRaptivityExplorer,
    '          it also comprises another fucntion to get the help file path from idx file
    'Parameters :none
    'Returns : none
    'Date : 10/12/2009
    Public Sub ProcessCommand_GETHELPOFCIMFROMIB()

        Dim strDatfilePath As String
        Try

            ' The help comes from the .dat description in the CIM file's Content folder, named
            ' after the CIM file without its extension. The result is stored on the explorer view.
            strDatfilePath = Utils.GetFolderPath(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath) & "Content\" & Utils.GetName(Utils.ParseFileName(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath)) & ".dat"
            ' The explorer may come before any interactivity has made the interaction manager.
            If GlobalVars.InteractionManager Is Nothing Then GlobalVars.InteractionManager = New InteractionManager(GetSingletonINIObject())

            GlobalVars.MyRaptivityExplorerViewInst.Help = GlobalVars.InteractionManager.GetInteractionHelp(strDatfilePath)

        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_GETHELPOFCIMFROMIB")

        End Try

    End Sub
    'Purpose : This function will open the new interactivity by CIM through my raptivity explorer tree node
    'Parameters : none
    'Returns : none
    'Date: 18/10/2011
    Private Sub ProcessCommand_NEWUSINGCIM()
        ' Starts a new untitled piece from a CIM file picked in the explorer. The CIM details are
        ' read and Untitled1 created in temp. The CIM file's activity file, player file, XML and
        ' media are copied in, and the piece is loaded like any file. The wizard customization
        ' then runs on it, and the piece ends marked unsaved so closing asks to save.
        Dim intResrc As Integer
        Dim resourceArray As ArrayList
        Dim CIMPath As String
        Try
            If GlobalVars.MyRaptivityIntegratorInst Is Nothing Then
                GlobalVars.MyRaptivityIntegratorInst = New MyRaptivityIntegrator()
            End If
            GlobalVars.MyRaptivityIntegratorInst.InteractivityPath = GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath

            GlobalVars.MyRaptivityIntegratorInst.GetInformationFromCIMFile()

            If Not GlobalVars.StartupViewInst.StartUpFormObject.Visible Then
                ProcessCommand_SHOWSTARTUP()
            End If
            If (GlobalVars.InteractionManager Is Nothing) Then
                GlobalVars.InteractionManager = New InteractionManager(GetSingletonINIObject())

            End If
            ' As for a new interactivity: the customization library checks the packs through it.
            GlobalVars.InteractionManager.LicenseObject = lObjLicense
            If GlobalVars.InteractivityInst Is Nothing Then
                GlobalVars.InteractivityInst = New InteractivityModel()
            End If
            Cursor.Current = Cursors.WaitCursor
            GlobalVars.StartupViewInst.Hide()

            ' The temp folder is cleared first, so files from an earlier untitled piece are not
            ' mixed in.
            CreateTempFolder()
            GlobalVars.InteractivityInst.InteractivityFolderPath = _EverestPathNew & "temp\Untitled1"
            GlobalVars.InteractivityInst.InteractivityName = "Untitled1"
            GlobalVars.InteractivityInst.InteractivityDLL = "Untitled1.dll"
            GlobalVars.InteractivityInst.InteractivitySWF = GlobalVars.MyRaptivityIntegratorInst.InteractivitySWF
            GlobalVars.InteractivityInst.swfHeight = GlobalVars.MyRaptivityIntegratorInst.swfHeight
            GlobalVars.InteractivityInst.swfWidth = GlobalVars.MyRaptivityIntegratorInst.swfWidth
            GlobalVars.InteractivityInst.OutPutType = GlobalVars.MyRaptivityIntegratorInst.OutPutType
            ' Status 0 (untitled) is set after CreateInteractivity and before the load below, so
            ' LOADINTERACTIVITY treats the piece as untitled.
            GlobalVars.InteractivityInst.CreateInteractivity()
            GlobalVars.InteractivityInst.InteractivityStatus = 0
            CIMPath = GetFolderPath(GlobalVars.MyRaptivityIntegratorInst.InteractivityPath)
            ' The Content folder next to the CIM file supplies three files, each copied only if
            ' present. The activity file is copied under the untitled name Untitled1.dll. The
            ' player file keeps its own name. The XML named after the CIM file is copied as
            ' Untitled1.xml. These copies do not overwrite.
            If System.IO.File.Exists(CIMPath & "Content\" & GlobalVars.MyRaptivityIntegratorInst.InteractivityDLL) Then
                System.IO.File.Copy(CIMPath & "Content\" & GlobalVars.MyRaptivityIntegratorInst.InteractivityDLL, _EverestPathNew & "temp\Untitled1\Activities\Untitled1.dll")
            End If

            If System.IO.File.Exists(CIMPath & "Content\" & GlobalVars.MyRaptivityIntegratorInst.InteractivitySWF) Then
                System.IO.File.Copy(CIMPath & "Content\" & GlobalVars.MyRaptivityIntegratorInst.InteractivitySWF, _EverestPathNew & "temp\Untitled1\Activities\" & GlobalVars.MyRaptivityIntegratorInst.InteractivitySWF)
            End If

            If System.IO.File.Exists(GetFolderPath(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath) & "Content\" & GetName(ParseFileName(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath)) & ".xml") Then
                System.IO.File.Copy(GetFolderPath(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath) & "Content\" & GetName(ParseFileName(GlobalVars.MyRaptivityExplorerViewInst.CIMFilePath)) & ".xml", _EverestPathNew & "temp\Untitled1\Activities\Untitled1.xml")
            End If
            resourceArray = New ArrayList()


            ' The copied activity file lists the media it uses, and each existing file is copied
            ' into the untitled folder by type, overwriting. IMAGE and SNAPCONTROL go to Pics,
            ' SOUND to Waves, and VIDEO, FLASHINTERACTIVITY and PDFFILE to Video. Other types are
            ' ignored. Type is upper-cased first, so "image" also goes to Pics.
            resourceArray = (GlobalVars.InteractionManager.GetResourcesForInteractivity(_EverestPathNew & "temp\Untitled1\Activities\Untitled1.dll"))
            For intResrc = 0 To resourceArray.Count - 1

                Select Case resourceArray(intResrc).Type.ToUpper
                    Case Is = "IMAGE", "SNAPCONTROL"
                        If System.IO.File.Exists(CIMPath & "Content\" & resourceArray(intResrc).Value) Then
                            System.IO.File.Copy(CIMPath & "Content\" & resourceArray(intResrc).Value, _EverestPathNew & "temp\Untitled1\Pics\" & resourceArray(intResrc).Value, True)

                        End If

                    Case "SOUND"
                        If System.IO.File.Exists(CIMPath & "Content\" & resourceArray(intResrc).Value) Then
                            System.IO.File.Copy(CIMPath & "Content\" & resourceArray(intResrc).Value, _EverestPathNew & "temp\Untitled1\Waves\" & resourceArray(intResrc).Value, True)

                        End If
                    Case Is = "VIDEO", "FLASHINTERACTIVITY", "PDFFILE"
                        If System.IO.File.Exists(CIMPath & "Content\" & resourceArray(intResrc).Value) Then
                            System.IO.File.Copy(CIMPath & "Content\" & resourceArray(intResrc).Value, _EverestPathNew & "temp\Untitled1\Video\" & resourceArray(intResrc).Value, True)
                        End If


                End Select
            Next
            ' _SelectedInteractivity takes the new piece's file path so LOADINTERACTIVITY opens
            ' it.
            _SelectedInteractivity = GlobalVars.InteractivityInst.InteractivityPath
            ProcessCommand_LOADINTERACTIVITY()

            ' After the load, the manager is pointed at the new piece's media folders and activity
            ' file, as GiveInformationToIB does, before the wizard runs.
            If (GlobalVars.InteractionManager Is Nothing) Then
                GlobalVars.InteractionManager = New InteractionManager(GetSingletonINIObject())

            End If
            GlobalVars.InteractionManager.PictureFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Pics\"
            GlobalVars.InteractionManager.SoundFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Waves\"
            GlobalVars.InteractionManager.VideoFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Video\"
            Dim lObjInteractionInfo As InteractionInfo

            lObjInteractionInfo = GlobalVars.InteractionManager.CreateInstanceByFile(GlobalVars.InteractivityInst.InteractivityFolderPath & "\Activities\" & GlobalVars.InteractivityInst.InteractivityDLL)
            GlobalVars.InteractionManager.InteractionInfoInst = lObjInteractionInfo
            ' IsActive is False while the wizard runs and True again afterwards. The editor view
            ' is refreshed at both points.
            IsActive = False
            GlobalVars.InteractivityEditorViewInst.RefreshInteractivity()
            Cursor.Current = Cursors.Arrow

            GlobalVars.MyRaptivityIntegratorInst.UpdateRecentCIMFile()


            ' The wizard receives the main window's text font and the stored sizes. The size and
            ' default-view flag it returns are copied back into the settings view and the model.
            GlobalVars.InteractionManager.InteractionInfoInst.TextFontName = GlobalVars.EverestMainInst.TextFontName
            GlobalVars.InteractionManager.InteractionInfoInst.TextFontSize = GlobalVars.EverestMainInst.TextFontSize
            GlobalVars.InteractionManager.InteractionInfoInst.SwfHeight = CInt(GlobalVars.InteractivityInst.swfHeight)
            GlobalVars.InteractionManager.InteractionInfoInst.SwfWidth = CInt(GlobalVars.InteractivityInst.swfWidth)
            GlobalVars.InteractionManager.InteractionInfoInst.Height = GlobalVars.InteractivitySettingViewInst.Height
            GlobalVars.InteractionManager.InteractionInfoInst.Width = GlobalVars.InteractivitySettingViewInst.Width
            GlobalVars.InteractionManager.InteractionInfoInst.IsDefaultView = GlobalVars.InteractivityInst.IsDefaultView
            GlobalVars.InteractionManager.Customize(InteractionManager.CustomizationOptions.Wizard, False)
            GlobalVars.InteractivitySettingViewInst.Height = GlobalVars.InteractionManager.InteractionInfoInst.Height
            GlobalVars.InteractivitySettingViewInst.Width = GlobalVars.InteractionManager.InteractionInfoInst.Width
            GlobalVars.InteractivityInst.IsDefaultView = GlobalVars.InteractionManager.InteractionInfoInst.IsDefaultView
            GlobalVars.InteractivitySettingViewInst.ShowValues()
            IsActive = True
            GlobalVars.InteractivityEditorViewInst.RefreshInteractivity()
            GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = False

        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_NEWUSINGCIM")
        End Try

    End Sub

    Public Sub ProcessCommand_NEWINTERACTIVITY()
        ' Creates an untitled piece from the interaction picked in the media explorer. The
        ' library's alignment and new-piece flags are reset first. Otherwise Untitled1 is created
        ' in temp and InsertInteractivity writes the interaction to XMLDestination. The piece is
        ' then loaded and marked unsaved, and in the trial version the usage count is updated.
        Dim strInteractivityPath As String
        Dim lobjInteractionInfo As REngineInteractionManager.InteractionInfo
        Dim blnResult As Boolean = False
        Dim objLicensingManager As LicensingManager = Nothing
        Try

            Cursor.Current = Cursors.WaitCursor

            ' RightLeftAlign goes back to False for each new piece. DETAILEDCUSTOMIZATION only
            ' sets it True, from the piece's XML.
            REngineCustomization.Utils.RightLeftAlign = False
            REnginePermitManager.Utils.AfterNewIntClose = False
            REnginePermitManager.Utils.NewInterActFlag = True
            REngineCustomization.Utils.countFlag = 0
            REngineCustomization.Utils.FittoViewRadioButton.Checked = True
            REngineCustomization.Utils.newClickTest = True
            REngineCustomization.Utils.newClickCheck = False
            REngineCustomization.Utils.BlankTemplate = False
            If Not GlobalVars.StartupViewInst.StartUpFormObject.Visible Then
                ProcessCommand_SHOWSTARTUP()
            End If
            objLicensingManager = New LicensingManager()
            If (GlobalVars.InteractionManager Is Nothing) Then
                GlobalVars.InteractionManager = New InteractionManager(GetSingletonINIObject())

            End If
            GlobalVars.InteractionManager.LicenseObject = lObjLicense
            If GlobalVars.InteractivityInst Is Nothing Then
                GlobalVars.InteractivityInst = New InteractivityModel()
            End If

            Cursor.Current = Cursors.WaitCursor
            ' A Nothing result means no interaction was chosen, and nothing more happens after the
            ' flag reset.
            lobjInteractionInfo = (GlobalVars.InteractionManager.ShowMediaExplorer(False))
            GlobalVars.EverestMainInst.Update()
            Cursor.Current = Cursors.Arrow

            If Not lobjInteractionInfo Is Nothing Then
                GlobalVars.StartupViewInst.Hide()


                CreateTempFolder()
                GlobalVars.InteractivityInst.InteractivityFolderPath = _EverestPathNew & "temp\Untitled1"
                GlobalVars.InteractivityInst.InteractivityName = "Untitled1"
                GlobalVars.InteractivityInst.InteractivityDLL = "Untitled1.dll"
                GlobalVars.InteractivityInst.InteractivitySWF = lobjInteractionInfo.Codebase
                GlobalVars.InteractivityInst.swfHeight = lobjInteractionInfo.Height
                GlobalVars.InteractivityInst.swfWidth = lobjInteractionInfo.Width
                GlobalVars.InteractivityInst.OutPutType = lobjInteractionInfo.OutputType
                GlobalVars.InteractivityInst.CreateInteractivity()
                GlobalVars.InteractivityInst.InteractivityStatus = 0
                REngineCustomization.Utils.InteractivitySavedStatus = GlobalVars.InteractivityInst.InteractivityStatus
                lobjInteractionInfo.XMLDestination = _EverestPathNew & "temp\Untitled1\Activities\Untitled1.dll"
                lobjInteractionInfo.InteractivityDestinationPath = _EverestPathNew & "temp\Untitled1\Activities"
                ' An output size missing on the model falls back to 500 high by 715 wide.
                If (GlobalVars.InteractivityInst.swfHeight IsNot Nothing) Then
                    lobjInteractionInfo.SwfHeight = CInt(GlobalVars.InteractivityInst.swfHeight)
                Else
                    lobjInteractionInfo.SwfHeight = 500
                End If
                If (GlobalVars.InteractivityInst.swfWidth IsNot Nothing) Then
                    lobjInteractionInfo.SwfWidth = CInt(GlobalVars.InteractivityInst.swfWidth)
                Else
                    lobjInteractionInfo.SwfWidth = 715
                End If
                GlobalVars.InteractionManager.InteractionInfoInst = lobjInteractionInfo

                GlobalVars.InteractionManager.PictureFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Pics\"
                GlobalVars.InteractionManager.SoundFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Waves\"
                GlobalVars.InteractionManager.VideoFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Video\"
                GlobalVars.InteractionManager.InsertInteractivity()
                _SelectedInteractivity = GlobalVars.InteractivityInst.InteractivityPath
                ProcessCommand_LOADINTERACTIVITY()
                GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = False


                ' In the trial version, each new piece updates the licence's usage count through
                ' the manager.
                If LicensingManager.gTrialVersion Then
                    GlobalVars.InteractionManager.Manager_UpdateCountLiscense()
                End If

            End If

        Catch ex As Exception
            LogException(ex, "ApplicationController.ProcessCommand_NEWINTERACTIVITY")
        Finally
            strInteractivityPath = Nothing
            lobjInteractionInfo = Nothing
            If Not IsNothing(objLicensingManager) Then
                objLicensingManager = Nothing
            End If
        End Try
    End Sub

    Public Sub ProcessCommand_NEWINTERACTIVITY_FrequentlyUsed(ByRef interactionInfo As REngineInteractionManager.InteractionInfo)
        ' Same creation steps as ProcessCommand_NEWINTERACTIVITY, but for interaction info
        ' supplied by the caller instead of a media-explorer choice. A Nothing argument only
        ' resets the flags and shows the start page.
        Dim strInteractivityPath As String
        Dim interactionInfoObj As REngineInteractionManager.InteractionInfo
        Dim blnResult As Boolean = False
        Dim objLicensingManager As LicensingManager = Nothing
        Try
            ' The opened list is cleared first, so the load below treats the new piece as not yet
            ' open and takes the fresh-open branch.
            GlobalVars.InteractivityManagerInst.OpenedInteractivitiesList = Nothing
            interactionInfoObj = interactionInfo
            REngineCustomization.Utils.RightLeftAlign = False
            REnginePermitManager.Utils.AfterNewIntClose = False
            REnginePermitManager.Utils.NewInterActFlag = True
            REngineCustomization.Utils.countFlag = 0
            REngineCustomization.Utils.FittoViewRadioButton.Checked = True
            REngineCustomization.Utils.newClickTest = True
            REngineCustomization.Utils.newClickCheck = False
            REngineCustomization.Utils.BlankTemplate = False
            If Not GlobalVars.StartupViewInst.StartUpFormObject.Visible Then
                ProcessCommand_SHOWSTARTUP()
            End If
            objLicensingManager = New LicensingManager()
            If (GlobalVars.InteractionManager Is Nothing) Then
                GlobalVars.InteractionManager = New InteractionManager(GetSingletonINIObject())

            End If
            GlobalVars.InteractionManager.LicenseObject = lObjLicense
            If GlobalVars.InteractivityInst Is Nothing Then
                GlobalVars.InteractivityInst = New InteractivityModel()
            End If

            Cursor.Current = Cursors.WaitCursor
            GlobalVars.EverestMainInst.Update()
            Cursor.Current = Cursors.Arrow
            If Not interactionInfoObj Is Nothing Then
                GlobalVars.StartupViewInst.Hide()

                CreateTempFolder()
                GlobalVars.InteractivityInst.InteractivityFolderPath = _EverestPathNew & "temp\Untitled1"
                GlobalVars.InteractivityInst.InteractivityName = "Untitled1"
                GlobalVars.InteractivityInst.InteractivityDLL = "Untitled1.dll"
                GlobalVars.InteractivityInst.InteractivitySWF = interactionInfoObj.Codebase
                GlobalVars.InteractivityInst.swfHeight = interactionInfoObj.Height
                GlobalVars.InteractivityInst.swfWidth = interactionInfoObj.Width
                GlobalVars.InteractivityInst.OutPutType = interactionInfoObj.OutputType
                GlobalVars.InteractivityInst.CreateInteractivity()
                GlobalVars.InteractivityInst.InteractivityStatus = 0
                REngineCustomization.Utils.InteractivitySavedStatus = GlobalVars.InteractivityInst.InteractivityStatus
                interactionInfoObj.XMLDestination = _EverestPathNew & "temp\Untitled1\Activities\Untitled1.dll"
                interactionInfoObj.InteractivityDestinationPath = _EverestPathNew & "temp\Untitled1\Activities"
                If (GlobalVars.InteractivityInst.swfHeight IsNot Nothing) Then
                    interactionInfoObj.SwfHeight = CInt(GlobalVars.InteractivityInst.swfHeight)
                Else
                    interactionInfoObj.SwfHeight = 500
                End If
                If (GlobalVars.InteractivityInst.swfWidth IsNot Nothing) Then
                    interactionInfoObj.SwfWidth = CInt(GlobalVars.InteractivityInst.swfWidth)
                Else
                    interactionInfoObj.SwfWidth = 715
                End If
                GlobalVars.InteractionManager.InteractionInfoInst = interactionInfoObj

                GlobalVars.InteractionManager.PictureFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Pics\"
                GlobalVars.InteractionManager.SoundFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Waves\"
                GlobalVars.InteractionManager.VideoFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Video\"
                GlobalVars.InteractionManager.InsertInteractivity()
                _SelectedInteractivity = GlobalVars.InteractivityInst.InteractivityPath
                ProcessCommand_LOADINTERACTIVITY()
                GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = False
                If LicensingManager.gTrialVersion Then
                    GlobalVars.InteractionManager.Manager_UpdateCountLiscense()
                End If

            End If

        Catch exp As Exception
            LogException(exp, ".ProcessCommand_NEWINTERACTIVITY")
        Finally
            strInteractivityPath = Nothing
            interactionInfoObj = Nothing
            If Not IsNothing(objLicensingManager) Then
                objLicensingManager = Nothing
            End If
        End Try
    End Sub
    'Purpose : This function is to notify the InteractivityEditorView that
    '          InteractivitysettingChanged
    'Parameters : none
    'Returns : none
    'Date 4/10/2006
    Private Sub ProcessCommand_INTERACTIVITYSETTINGSCHANGED()
        ' Repositions the interactivity in the editor view from the settings view. Save and
        ' preview call this before copying the settings into the model.
        Try
            GlobalVars.InteractivityEditorViewInst.SetLocatinOfInteractivity()
        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_INTERACTIVITYSETTINGSCHANGED")
        End Try
    End Sub

    'Purpose : This function is to save interactivity
    'Parameters :
    'Returns :Returns true if success , false if Failed
    'Date: 18/8/2004
    Private Function ProcessCommand_SAVEINTERACTIVITY() As Boolean
        ' An untitled piece (status 0) goes through save-as and returns its result. A saved piece
        ' copies the editor's target size into the settings view and the settings layout into the
        ' model. It then saves the model and runs the editor's own save, so both files hold the
        ' same state. A Nothing model, or a saved piece with no selected editor form, returns the
        ' default False. Save-as calls back here after setting status 1, so it takes the
        ' saved-piece branch.
        Try
            If Not GlobalVars.InteractivityInst Is Nothing Then
                cancelFlag = False
                Cursor.Current = Cursors.WaitCursor

                If GlobalVars.InteractivityInst.InteractivityStatus = 0 Then ' New , Untitled file
                    If ProcessCommand_SAVEASINTERACTIVITY() Then
                        GlobalVars.InteractivityEditorViewInst.RefreshInteractivity()
                        ProcessCommand_SAVEINTERACTIVITY = True
                        GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = True
                    Else
                        ProcessCommand_SAVEINTERACTIVITY = False
                    End If
                Else ' exisiting file 
                    If Not GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm Is Nothing Then

                        ' The size is the editor's (its Target View Size; it writes it into the
                        ' activity files, which a load reads back): the settings view takes it.
                        GlobalVars.InteractivitySettingViewInst.Height = CInt(REngineCustomization.Utils.gfrmInteractivityEditor.InteractionObject.Height)
                        GlobalVars.InteractivitySettingViewInst.Width = CInt(REngineCustomization.Utils.gfrmInteractivityEditor.InteractionObject.Width)
                        ' Call update() method of Interactivity Setting view
                        ' to set position and size of this interactivity
                        Me.ProcessCommand_INTERACTIVITYSETTINGSCHANGED()


                        ' The layout from the settings view is copied into the model and its
                        ' file before the editor's save handler runs.
                        GlobalVars.InteractivityInst.InteractivityHeight = GlobalVars.InteractivitySettingViewInst.Height
                        GlobalVars.InteractivityInst.InteractivityWidth = GlobalVars.InteractivitySettingViewInst.Width
                        GlobalVars.InteractivityInst.InteractivityLeft = GlobalVars.InteractivitySettingViewInst.Left
                        GlobalVars.InteractivityInst.InteractivityTop = GlobalVars.InteractivitySettingViewInst.Top
                        GlobalVars.InteractivityInst.Save()
                        REngineCustomization.Utils.gfrmInteractivityEditor.InteractionInterfaceObject.SaveXMLEventHandler(New Object, New EventArgs)
                        GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = True
                        ' The editor's changes are saved: closing it saves them again instead of asking.
                        REngineCustomization.Utils.SavedImClose = CONST_YES
                        REngineCustomization.Utils.SaveFlag = "yes"
                        ProcessCommand_SAVEINTERACTIVITY = True
                    End If
                End If
            End If

        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_SAVEINTERACTIVITY")
        Finally
            Cursor.Current = Cursors.Arrow
        End Try
    End Function


    'Purpose : This fucntion is to save as interactivity
    'Parameters : none
    'Returns :Returns true if success , false if Failed
    'Date: 18/8/2004
    Private Function ProcessCommand_SAVEASINTERACTIVITY() As Boolean
        ' Asks for a target folder, then either saves the untitled piece out of temp or copies a
        ' saved piece. Either way, the editor, the manager and the views end up pointing at the
        ' new copy. A blank answer returns False. Close, save, save-as and publish menu items are
        ' enabled afterwards in every run that does not throw, cancels included.
        Try
            Dim blnResult As Boolean = False
            Dim strNewPath As String
            ' The value is a full folder path such as D:\Work\Quiz2, not a bare name. This local
            ' hides the class field of the same name.
            Dim interactivityName As String = GetNameForInteractivity()

            If interactivityName <> "" Then
                Dim strOldPath As String
                ' An untitled one is saved before it is copied; a saved one is copied as it was
                ' saved, and what the editor shows goes into the copy at the end.
                Dim blnWasSaved As Boolean = GlobalVars.InteractivityInst.InteractivityStatus <> 0

                ' Untitled case. Status is set to 1 so the nested "SaveInteractivity" saves the
                ' temp copy in place; SaveAs then copies it and switches the model to the new
                ' folder. The model is pointed back at the temp copy just long enough to drop and
                ' close that entry, then reopened at the new path. _SelectedInteractivity follows
                ' each switch because CLOSEINTERACTIVITY removes the entry it names.
                If GlobalVars.InteractivityInst.InteractivityStatus = 0 Then ' New , Untitled file
                    strOldPath = GlobalVars.InteractivityInst.InteractivityPath
                    GlobalVars.InteractivityInst.InteractivityStatus = 1
                    Call ExecuteCommand("SaveInteractivity")
                    GlobalVars.InteractivityInst.SaveAs(interactivityName)
                    strNewPath = GlobalVars.InteractivityInst.InteractivityPath
                    GlobalVars.InteractivityInst.InteractivityPath = strOldPath
                    GlobalVars.InteractivityInst.GetDetails()
                    _SelectedInteractivity = strOldPath
                    ProcessCommand_DONOTSAVEUNTITELED()
                    ProcessCommand_CLOSEINTERACTIVITY()
                    GlobalVars.InteractivityInst.InteractivityStatus = 1
                    GlobalVars.InteractivityInst.InteractivityPath = strNewPath
                    GlobalVars.InteractivityInst.GetDetails()
                    _SelectedInteractivity = GlobalVars.InteractivityInst.InteractivityPath
                    ' The close above left the start page's menus and cleared the settings; the saved
                    ' interactivity stays open in the editor, so both come back as a load leaves them
                    ' (with the buttons below it).
                    GlobalVars.MenuToolbarViewInst.LoadInteractivityMenu()
                    GlobalVars.CorePanelViewObject.BottomPanelState(True)
                    GlobalVars.InteractivitySettingViewInst.Height = GlobalVars.InteractivityInst.InteractivityHeight
                    GlobalVars.InteractivitySettingViewInst.Width = GlobalVars.InteractivityInst.InteractivityWidth
                    GlobalVars.InteractivitySettingViewInst.Left = GlobalVars.InteractivityInst.InteractivityLeft
                    GlobalVars.InteractivitySettingViewInst.Top = GlobalVars.InteractivityInst.InteractivityTop
                    GlobalVars.InteractivitySettingViewInst.ShowValues()
                    ' It has just been saved.
                    If Not GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm Is Nothing Then GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = True
                    GlobalVars.InteractivityManagerInst.UpdateRecentInteractivitiesFile()
                    GlobalVars.InteractivityManagerInst.GetRecentInteractivities()

                    GlobalVars.MenuToolbarViewInst.UpdateRecentMenu()
                    ' The interaction's player name is added to LatestUsed.dll in the IDX folder
                    ' under the all-users data folder, through XmlDataObjectsFiller.
                    Dim lstrRecentInteractivitiesFilePath As String = AllUsersApplicationDataPath & _
                                                                "\" & INIManager.ApplicationName & "\Interactivities\IDX\LatestUsed.dll"
                    Dim xmlDataFillerObj As New XmlDataObjectsFiller()
                    xmlDataFillerObj.AddToLatestUsedFile(lstrRecentInteractivitiesFilePath, GlobalVars.InteractivityInst.InteractivitySWF)
                    'Call fillIMDetails function when ever the Interactivity is saved (for Database data storage purpose)
                    Try
                        ' Usage reporting after a first save. A serial key of "NA" reports
                        ' nothing. Otherwise FillIMDetails sends the use when
                        ' IsConnectionAvailable is True; if not, FillIMData_InXMl stores it for
                        ' SaveXmlData_InDatabase to send later. Reporting errors never stop the
                        ' save.
                        Select Case serialKey
                            Case "NA"
                            Case Else
                                If (IsConnectionAvailable() = True) Then
                                    FillIMDetails()

                                Else
                                    FillIMData_InXMl()

                                End If
                        End Select
                    Catch ml As Exception

                    End Try
                    blnResult = True
                Else 'Already saved Interactivity

                    ' Status, IsSaved and SavedImClose are set before the close below, so
                    ' ProcessCommand_CLOSEINTERACTIVITY removes the old entry without asking
                    ' to save it: the old one stays as it was saved, and the editor's changes
                    ' go into the new one (saved below).
                    GlobalVars.InteractivityInst.InteractivityStatus = 1
                    REngineCustomization.Utils.InteractivitySavedStatus = GlobalVars.InteractivityInst.InteractivityStatus
                    GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = True
                    REngineCustomization.Utils.SavedImClose = CONST_YES
                    strOldPath = GlobalVars.InteractivityInst.InteractivityPath
                    ' SaveAs copies the saved folder into the new one and switches the model's
                    ' path. The path is swapped back to close the old entry, then forward again to
                    ' read the copy's details.
                    GlobalVars.InteractivityInst.SaveAs(interactivityName)

                    strNewPath = GlobalVars.InteractivityInst.InteractivityPath
                    GlobalVars.InteractivityInst.InteractivityPath = strOldPath
                    GlobalVars.InteractivityInst.GetDetails()
                    _SelectedInteractivity = strOldPath
                    ProcessCommand_CLOSEINTERACTIVITY()
                    GlobalVars.InteractivityInst.InteractivityPath = strNewPath
                    GlobalVars.InteractivityInst.GetDetails()
                    ' The copy takes the layout now in the settings view and is saved with it, so
                    ' the new files hold the on-screen size and position.
                    GlobalVars.InteractivityInst.InteractivityHeight = GlobalVars.InteractivitySettingViewInst.Height
                    GlobalVars.InteractivityInst.InteractivityWidth = GlobalVars.InteractivitySettingViewInst.Width
                    GlobalVars.InteractivityInst.InteractivityLeft = GlobalVars.InteractivitySettingViewInst.Left
                    GlobalVars.InteractivityInst.InteractivityTop = GlobalVars.InteractivitySettingViewInst.Top
                    GlobalVars.InteractivityInst.Save()
                    ' The close above left the start page's menus and cleared the settings, as in
                    ' the untitled branch; they come back with the buttons below the editor.
                    GlobalVars.MenuToolbarViewInst.LoadInteractivityMenu()
                    GlobalVars.CorePanelViewObject.BottomPanelState(True)
                    GlobalVars.InteractivitySettingViewInst.ShowValues()
                    _SelectedInteractivity = GlobalVars.InteractivityInst.InteractivityPath
                    GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = True
                    GlobalVars.InteractivityManagerInst.UpdateRecentInteractivitiesFile()
                    GlobalVars.InteractivityManagerInst.GetRecentInteractivities()


                    GlobalVars.MenuToolbarViewInst.UpdateRecentMenu()
                    blnResult = True
                End If
                ' interactivityName is the folder path, so the editor's save location becomes, for
                ' example, D:\Work\Quiz2\Activities\ followed by the activity file name.
                REngineCustomization.Utils.gfrmInteractivityEditor.InteractionObject.InteractionXMLSaveLocation = interactivityName & "\Activities\" & GlobalVars.InteractivityInst.InteractivityDLL
                ' The editor reads the new copy from now on too: the untitled one is gone.
                REngineCustomization.Utils.gfrmInteractivityEditor.InteractionObject.InteractionXMLSource = REngineCustomization.Utils.gfrmInteractivityEditor.InteractionObject.InteractionXMLSaveLocation
                ' Its pictures, sounds and videos (and the media dialog's lists) are the new copy's, as an open sets them.
                REngineCustomization.Utils.gfrmInteractivityEditor.InteractionObject.PictureFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Pics\"
                REngineCustomization.Utils.gfrmInteractivityEditor.InteractionObject.SoundFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Waves\"
                REngineCustomization.Utils.gfrmInteractivityEditor.InteractionObject.VideoFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Video\"
                ' So are the definition and folders of the manager, which makes the editor anew from them (Apply Global Settings).
                GlobalVars.InteractionManager.InteractionInfoInst.XMLSource = REngineCustomization.Utils.gfrmInteractivityEditor.InteractionObject.InteractionXMLSource
                GlobalVars.InteractionManager.PictureFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Pics\"
                GlobalVars.InteractionManager.SoundFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Waves\"
                GlobalVars.InteractionManager.VideoFilesPath = GlobalVars.InteractivityInst.InteractivityFolderPath & "\Video\"
                ' The new copy of a saved one holds what the editor shows.
                If blnWasSaved Then Call ExecuteCommand("SaveInteractivity")
            ElseIf GlobalVars.InteractivityInst.InteractivityStatus = 0 And interactivityName = "" Then
                ' Cancelled save-as of an untitled piece: SaveFlag "cancel" and SavedImClose "2"
                ' (the Cancel value) tell the library and InteractionEditorClose that nothing was
                ' saved. A cancel on a saved piece sets neither and just returns False.
                REngineCustomization.Utils.SaveFlag = "cancel"
                REngineCustomization.Utils.SavedImClose = "2"

                blnResult = False
            End If
            ' The editor's title becomes the interaction name, a dash, and the name from
            ' _SelectedInteractivity: the new copy after a save, unchanged after a cancel.
            REngineCustomization.Utils.InteractivityName = GetName(ParseFileName(_SelectedInteractivity))
            REngineCustomization.Utils.gfrmInteractivityEditor.lblInteractivityName.Text = " " & REngineCustomization.Utils.gfrmInteractivityEditor.InteractionObject.InteractionName & " - " & REngineCustomization.Utils.InteractivityName
            ProcessCommand_SAVEASINTERACTIVITY = blnResult
            GlobalVars.EverestMainInst.mnuClose.Enabled = True
            GlobalVars.EverestMainInst.mnuSave.Enabled = True
            GlobalVars.EverestMainInst.mnuSaveas.Enabled = True
            GlobalVars.EverestMainInst.mnuPublish.Enabled = True
            ' Import, export and the advanced menu are enabled only when the last import/export
            ' check allowed it; otherwise they keep their current state.
            If IsXMLImportExportEnabled Then
                GlobalVars.EverestMainInst.mnuAdvanced.Enabled = True
                GlobalVars.EverestMainInst.mnuImport.Enabled = True
                GlobalVars.EverestMainInst.mnuExport.Enabled = True
            End If


            ' The recent-files item is enabled exactly when the main window's recent list has
            ' entries.
            If GlobalVars.EverestMainInst.RecentFileList.Count = 0 Then
                GlobalVars.EverestMainInst.mnuRecentFile.Enabled = False
            Else
                GlobalVars.EverestMainInst.mnuRecentFile.Enabled = True
            End If


        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_SAVEASINTERACTIVITY")

        Finally
            Cursor.Current = Cursors.Arrow
        End Try
    End Function
    'Purpose : This function is to remove untitlted interactivity
    'Parameters : none
    'Returns : none
    'Date: 18/8/2004
    Private Sub ProcessCommand_DONOTSAVEUNTITELED()
        ' Drops the untitled entry from the manager and sets status 1, so later close and exit
        ' logic no longer treats the piece as untitled. Callers still close or remove it
        ' afterwards.
        Try
            GlobalVars.InteractivityManagerInst.RemoveUntiteled()
            GlobalVars.InteractivityInst.InteractivityStatus = 1
        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_DONOTSAVEUNTITELED")
        End Try
    End Sub


    'Purpose : This fucntion is create instance of Pulish settings
    'Parameters : none
    'Returns : none
    'Date: 18/8/2004
    Private Sub ProcessCommand_ACCEPTPUBLISHSETTINGS()
        ' An untitled piece must be saved first. OK runs save-as and the method ends without
        ' opening any publish dialog; Cancel ends it at once. A saved piece is saved again and its
        ' pack name read from the activity file. One publish dialog is shown according to the
        ' FlashPublishMenu and HTML5PublishMenu flags, and the shared-object name from the
        ' settings view is copied to the model afterwards.
        Dim res As DialogResult
        Try


            If Not GlobalVars.InteractivityInst Is Nothing Then
                If GlobalVars.InteractivityInst.InteractivityStatus = 0 Then
                    res = MessageBox.Show(Utils.GetString("PublishSave_Message"), Utils.INIManager.ApplicationName, MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
                    If res = Windows.Forms.DialogResult.OK Then
                        Call ExecuteCommand("SaveAsInteractivity")
                    Else
                        Exit Sub
                    End If


                Else
                    Call ExecuteCommand("SaveInteractivity")

                    If (GlobalVars.InteractionManager Is Nothing) Then
                        GlobalVars.InteractionManager = New InteractionManager(GetSingletonINIObject())

                    End If
                    GlobalVars.InteractivityInst.PackName = GlobalVars.InteractionManager.GetPackName(GlobalVars.InteractivityInst.InteractivityFolderPath & "\Activities\" & GlobalVars.InteractivityInst.InteractivityDLL)
                    If GlobalVars.PublishSettingsViewInst Is Nothing Then
                        GlobalVars.PublishSettingsViewInst = New PublishSettingsView()
                    End If
                    If GlobalVars.frmPublishInst Is Nothing Then
                        GlobalVars.frmPublishInst = New frmPublish()
                    End If
                    ' Either flag sets the publisher form's shared HTML5Clicked and FlashClicked
                    ' switches. frmIntPublisher is opened modally through a late-bound Object and
                    ' disposed, then frmPublishInst is closed with close errors ignored. With
                    ' neither flag set, a new frmPublish is shown modally instead.
                    If FlashPublishMenu = True Then
                        frmPublish.HTML5Clicked = False
                        frmPublish.FlashClicked = True
                        Dim pubFR As Object = New frmIntPublisher()
                        pubFR.showDialog()
                        pubFR.Dispose()
                        If Not (GlobalVars.frmPublishInst Is Nothing) Then
                            Try
                                GlobalVars.frmPublishInst.Close()
                            Catch exp As Exception

                            End Try
                        End If
                    ElseIf HTML5PublishMenu = True Then
                        frmPublish.HTML5Clicked = True
                        frmPublish.FlashClicked = False
                        Dim pubFR As Object = New frmIntPublisher()
                        pubFR.showDialog()
                        pubFR.Dispose()

                        If Not (GlobalVars.frmPublishInst Is Nothing) Then
                            Try
                                GlobalVars.frmPublishInst.Close()
                            Catch exp As Exception

                            End Try
                        End If
                    Else
                        GlobalVars.frmPublishInst = New frmPublish()
                        GlobalVars.frmPublishInst.ShowDialog()
                    End If

                    GlobalVars.InteractivityInst.SharedObjectName = GlobalVars.PublishSettingsViewInst.SharedObjectName

                End If


            End If
        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_ACCEPTPUBLISHSETTINGS")

        End Try

    End Sub

    'Purpose : This fucntion is to publish the interactivity
    'Parameters : none
    'Returns : none
    'Date: 18/8/2004
    Private Sub ProcessCommand_PUBLISH()
        ' Publishes the piece into a folder under its Publish folder, named by
        ' GetPublishFolderName. An existing folder of that name needs a Yes to be overwritten; No
        ' clears PublishedOutput and nothing is published. Otherwise the piece is saved, the
        ' publish settings copied onto the model and Publish run. One message follows, checked in
        ' the order SCORM 1.2, SCORM 2004, AICC.
        Dim lstrPath As PublishHandlerView
        Dim alstImageFolderName As ArrayList
        Dim objFileCheckForOverWriteView As FileCheckForOverWriteView
        Try
            Dim startValue As Boolean
            Dim lstrPublishFolderName As String
            startValue = True

            If Not Directory.Exists(GlobalVars.InteractivityInst.InteractivityFolderPath & "\\Publish") Then
                Directory.CreateDirectory(GlobalVars.InteractivityInst.InteractivityFolderPath & "\\Publish")
            End If
            lstrPublishFolderName = GetPublishFolderName()
            If Directory.Exists(GlobalVars.InteractivityInst.InteractivityFolderPath & "\Publish\" & lstrPublishFolderName) Then
                If MessageBox.Show(GetString("OverWrite_Message_PartI") & lstrPublishFolderName & GetString("OverWrite_Message_PartII"), INIManager.ApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    GlobalVars.InteractivityInst.PublishedOutput = ""
                    startValue = False
                End If
            End If
            If startValue Then

                If Not GlobalVars.InteractivityInst Is Nothing Then
                    'save the interactivity and then publish it with the current publish settings

                    Call ExecuteCommand("SaveInteractivity")

                    ' Publishing always uses a 500 by 780 preview window size. PREVIEW instead
                    ' takes the settings view's size when it is positive.
                    GlobalVars.InteractivityInst.PreviewWindowHeight = 500
                    GlobalVars.InteractivityInst.PreviewWindowWidth = 780
                    GlobalVars.InteractivityInst.AssetFolderName = GlobalVars.PublishSettingsViewInst.AssetsFolderName
                    GlobalVars.InteractivityInst.IsMediaAssetsInPublishFolder = CBool(GlobalVars.PublishSettingsViewInst.IsMediaAssetsInPublishFolder)
                    GlobalVars.InteractivityInst.IsToPublishWithSCORM1_2 = GlobalVars.PublishSettingsViewInst.IsToPublishWithSCORM1_2
                    GlobalVars.InteractivityInst.IsToPublishWithSCORM2004 = GlobalVars.PublishSettingsViewInst.IsToPublishWithSCORM2004
                    GlobalVars.InteractivityInst.IsToPublishWithAICC = GlobalVars.PublishSettingsViewInst.IsToPublishWithAICC
                    GlobalVars.InteractivityInst.IsTrackInJavaScript = GlobalVars.PublishSettingsViewInst.IsTrackInJavaScript
                    GlobalVars.InteractivityInst.IsTrackInSharedObject = GlobalVars.PublishSettingsViewInst.IsTrackInSharedObject
                    ' PublishFolderName is stored with a leading backslash, so a folder name X
                    ' becomes \X and can be appended to the Publish folder path directly.
                    GlobalVars.InteractivityInst.PublishFolderName = "\" & lstrPublishFolderName
                    GlobalVars.InteractivityInst.IsToPublishWithSFO = GlobalVars.PublishSettingsViewInst.IsToPublishWithSFO
                    GlobalVars.InteractivityInst.ToUseViewSize = GlobalVars.PublishSettingsViewInst.ToUseViewSize


                    If StrComp(GlobalVars.PublishSettingsViewInst.SendToPath, "", CompareMethod.Text) <> 0 Then
                        GlobalVars.InteractivityInst.SendToPath = GlobalVars.PublishSettingsViewInst.SendToPath
                    Else
                        GlobalVars.InteractivityInst.SendToPath = ""
                    End If
                    GlobalVars.InteractivityInst.Publish()

                End If

                'Displaying Dialogs for each type of publish
                If GlobalVars.PublishSettingsViewInst.IsToPublishWithSCORM1_2 = True Then
                    MsgBox(Utils.GetString("SCORM1_2Publish"), MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                ElseIf GlobalVars.PublishSettingsViewInst.IsToPublishWithSCORM2004 = True Then
                    MsgBox(Utils.GetString("SCORM2004Publish"), MsgBoxStyle.Information, Utils.INIManager.ApplicationName)
                ElseIf GlobalVars.PublishSettingsViewInst.IsToPublishWithAICC = True Then
                    MsgBox(Utils.GetString("AICCPublish"), MsgBoxStyle.Information, Utils.INIManager.ApplicationName)

                Else
                    ' When no tracking standard is set, a non-blank PublishedOutput offers to open
                    ' it in a handler view sized from the settings view.
                    If IsNothing(GlobalVars.InteractivityInst.PublishedOutput) = False Then
                        If Trim(GlobalVars.InteractivityInst.PublishedOutput) <> "" Then
                            If MsgBox(Utils.GetString("Publish_complete_message"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, Utils.INIManager.ApplicationName) = MsgBoxResult.Yes Then
                                lstrPath = New PublishHandlerView()
                                lstrPath.FilePath = GlobalVars.InteractivityInst.PublishedOutput
                                lstrPath.PreviewHeight = GlobalVars.InteractivitySettingViewInst.Height
                                lstrPath.PreviewWidth = GlobalVars.InteractivitySettingViewInst.Width
                                lstrPath.IsToPublishWithSFO = GlobalVars.PublishSettingsViewInst.IsToPublishWithSFO
                                lstrPath.Load()
                                lstrPath.Show()

                            End If
                        End If
                    End If
                End If

            End If

        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_PUBLISH")

        Finally
            objFileCheckForOverWriteView = Nothing
            alstImageFolderName = Nothing
        End Try
    End Sub

    'Purpose : This procedure is to unloa interactivity from preview window
    'Parameters : none
    'Returns : none
    'Date: 18/8/2004
    Private Sub ProcessCommand_CLOSEINTERACTIVITY()

        ' Closes the entry named by _SelectedInteractivity, asking first when the editor form is
        ' unsaved. Yes on an untitled piece runs save-as, and cancelling that dialog stops the
        ' close; on a saved piece Yes saves and returns to the start page. No marks the form saved
        ' and drops an untitled entry. Cancel stops. The entry is then removed from the manager
        ' and the explorer; if removal fails, an error is shown and RemoveThisInteractivity
        ' cleared.
        Dim res As Integer
        Try
            Dim MessageText As String
            If Not GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm Is Nothing Then
                If GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = False Then
                    ' if interactivity not saved then prompt for saving it.
                    res = MsgBox(Utils.GetString("SaveInteractivity_Message") & GlobalVars.InteractivityInst.InteractivityName & " interactivity?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore, INIManager.ApplicationName)
                    ' The style adds Question (32), OkCancel (1) and AbortRetryIgnore (2). Since 1
                    ' + 2 = 3 is YesNoCancel, the box offers Yes, No and Cancel and returns 6, 7
                    ' or 2, matching the constants.
                    Select Case res
                        Case CONST_YES
                            If GlobalVars.InteractivityInst.InteractivityStatus = 0 Then
                                'If new interactivity is being saved and user clicks on yes than
                                'display a file browse dialog
                                If ProcessCommand_SAVEASINTERACTIVITY() = True Then

                                Else
                                    Exit Sub
                                End If
                            Else
                                ExecuteCommand("SaveInteractivity")
                                GlobalVars.InteractivityExplorerViewInst.ShowStartup()
                            End If
                        Case CONST_NO


                            GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = True


                            If GlobalVars.InteractivityInst.InteractivityStatus = 0 Then
                                ExecuteCommand("DonotSaveUntiteld")
                                GlobalVars.InteractivityExplorerViewInst.ShowStartup()
                            End If

                        Case CONST_CANCEL
                            Exit Sub
                    End Select

                End If
            End If
            If Not GlobalVars.InteractivityInst Is Nothing Then
                GlobalVars.InteractivityExplorerViewInst.RemoveThisInteractivity = _SelectedInteractivity
                If GlobalVars.InteractivityManagerInst.Remove() = True Then
                    GlobalVars.InteractivityExplorerViewInst.RemoveNode()
                    GlobalVars.InteractivityExplorerViewInst.ShowStartup()

                Else
                    MessageText = GetString("CloseError_Message")
                    MsgBox(MessageText, MsgBoxStyle.Critical, INIManager.ApplicationName)
                    GlobalVars.InteractivityExplorerViewInst.RemoveThisInteractivity = ""
                End If
            End If
        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_CLOSEINTERACTIVITY")
        Finally

        End Try
    End Sub
    'Purpose : This function is to show a proprt to ask user to delete or not an interactivity
    'Parameters : none
    'Returns : none
    'Date: 18/8/2004
    Private Sub ProcessCommand_DELTEINTERACTIVITY()
        ' Deletes the current piece after confirmation. An untitled one is closed in the editor as
        ' if No had been chosen and its entry dropped, which makes status 1; it is then closed
        ' like a saved piece. A saved one is removed from the manager first. Only if that succeeds
        ' is its player unloaded, the editor closed, its files deleted and its node removed;
        ' otherwise an error is shown.
        Dim res As MsgBoxResult
        Dim MessageText As String
        Try


            MessageText = GetString("DeleteInteractivity_Message")
            res = MsgBox(MessageText, MsgBoxStyle.Question + MsgBoxStyle.YesNo, INIManager.ApplicationName)


            If res = MsgBoxResult.Yes Then
                If Not GlobalVars.InteractivityInst Is Nothing Then
                    GlobalVars.InteractivityExplorerViewInst.RemoveThisInteractivity = _SelectedInteractivity
                    If GlobalVars.InteractivityInst.InteractivityStatus = 0 Then
                        ' The editor closes as File > Close closes it after No (the start page
                        ' comes back); its changes are dropped with the piece.
                        REngineCustomization.Utils.SavedImClose = CONST_NO
                        REngineCustomization.Utils.SaveFlag = "no"
                        REngineCustomization.Utils.gfrmInteractivityEditor.CloseFromEverest(New Object(), New EventArgs)
                        ProcessCommand_DONOTSAVEUNTITELED()
                        GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = True
                        ' Status is already 1 after DONOTSAVEUNTITELED, so InteractionEditorClose
                        ' takes its saved-piece branch. It closes the editor form and, seeing
                        ' SavedImClose "7", resets the main window to the update screen.
                        InteractionEditorClose(New Object(), New EventArgs)

                        ProcessCommand_CLOSEINTERACTIVITY()
                        GlobalVars.InteractivityExplorerViewInst.ShowStartup()

                    Else
                        If GlobalVars.InteractivityManagerInst.Remove() = True Then
                            GlobalVars.InteractivityExplorerViewInst.RemoveThisInteractivity = _SelectedInteractivity

                            GlobalVars.InteractivityEditorViewInst.UnloadMovieForDelete()
                            ' The editor is closed first too, as in the untitled case above.
                            REngineCustomization.Utils.SavedImClose = CONST_NO
                            REngineCustomization.Utils.SaveFlag = "no"
                            ' With SavedImClose "7", InteractionEditorClose closes the editor and
                            ' resets the main window before the files are deleted.
                            InteractionEditorClose(New Object(), New EventArgs)

                            GlobalVars.InteractivityInst.Delete()

                            If Not IsNothing(GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm) Then
                                GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = True
                            End If

                            GlobalVars.InteractivityExplorerViewInst.RemoveNode()

                            GlobalVars.InteractivityExplorerViewInst.ShowStartup()
                        Else
                            MessageText = GetString("DeleteError_Message")
                            MsgBox(MessageText, MsgBoxStyle.Critical, INIManager.ApplicationName)
                            GlobalVars.InteractivityExplorerViewInst.RemoveThisInteractivity = ""
                        End If
                    End If
                End If
            End If

        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_DELTEINTERACTIVITY")
        End Try
    End Sub

    'Purpose : This fucntion is to preview the interactivity
    'Parameters : none
    'Returns : none
    'Date: 18/8/2004
    Private Sub ProcessCommand_PREVIEW()

        ' Builds a preview from the settings view's current layout, which is copied into the model
        ' after the editor is repositioned. The editor is paused during Preview, and the output is
        ' shown in a handler view. If anything throws, the editor is unpaused and the error
        ' logged. Untitled and saved pieces take the same steps, except that the untitled one has
        ' status 0 set again.
        Dim objPublishHandler As PublishHandlerView
        Try
            If Not GlobalVars.InteractivityInst Is Nothing Then
                If GlobalVars.InteractivityInst.InteractivityStatus = 0 Then 'New , Untitled file
                    ProcessCommand_INTERACTIVITYSETTINGSCHANGED()
                    GlobalVars.InteractivityInst.InteractivityHeight = GlobalVars.InteractivitySettingViewInst.Height
                    GlobalVars.InteractivityInst.InteractivityWidth = GlobalVars.InteractivitySettingViewInst.Width
                    GlobalVars.InteractivityInst.InteractivityLeft = GlobalVars.InteractivitySettingViewInst.Left
                    GlobalVars.InteractivityInst.InteractivityTop = GlobalVars.InteractivitySettingViewInst.Top
                    ' The preview window takes the settings size only when both sides are
                    ' positive; otherwise it uses 500 by 780. A height of 0 with width 600 gives
                    ' 500 by 780.
                    If (GlobalVars.InteractivitySettingViewInst.Height > 0 And GlobalVars.InteractivitySettingViewInst.Width > 0) Then
                        GlobalVars.InteractivityInst.PreviewWindowHeight = GlobalVars.InteractivitySettingViewInst.Height
                        GlobalVars.InteractivityInst.PreviewWindowWidth = GlobalVars.InteractivitySettingViewInst.Width
                    Else
                        GlobalVars.InteractivityInst.PreviewWindowHeight = 500
                        GlobalVars.InteractivityInst.PreviewWindowWidth = 780
                    End If


                    GlobalVars.InteractivityInst.InteractivityStatus = 0 'In case , if it was modified
                    GlobalVars.InteractivityEditorViewInst.Pause()
                    GlobalVars.InteractivityInst.Preview()

                    If (GlobalVars.InteractionManager Is Nothing) Then
                        GlobalVars.InteractionManager = New InteractionManager(GetSingletonINIObject())

                    End If

                    GlobalVars.InteractivityInst.InteractionName = GlobalVars.InteractionManager.GetInteractionName(GlobalVars.InteractivityInst.InteractivityFolderPath & "\Activities\" & GlobalVars.InteractivityInst.InteractivityDLL)

                    objPublishHandler = New PublishHandlerView()
                    objPublishHandler.FilePath = GlobalVars.InteractivityInst.PreviewedOutput
                    objPublishHandler.PreviewHeight = GlobalVars.InteractivitySettingViewInst.Height
                    objPublishHandler.PreviewWidth = GlobalVars.InteractivitySettingViewInst.Width
                    objPublishHandler.Load()
                    objPublishHandler.Show()


                Else
                    ProcessCommand_INTERACTIVITYSETTINGSCHANGED()
                    GlobalVars.InteractivityInst.InteractivityHeight = GlobalVars.InteractivitySettingViewInst.Height
                    GlobalVars.InteractivityInst.InteractivityWidth = GlobalVars.InteractivitySettingViewInst.Width
                    GlobalVars.InteractivityInst.InteractivityLeft = GlobalVars.InteractivitySettingViewInst.Left
                    GlobalVars.InteractivityInst.InteractivityTop = GlobalVars.InteractivitySettingViewInst.Top

                    If (GlobalVars.InteractivitySettingViewInst.Height > 0 And GlobalVars.InteractivitySettingViewInst.Width > 0) Then
                        GlobalVars.InteractivityInst.PreviewWindowHeight = GlobalVars.InteractivitySettingViewInst.Height
                        GlobalVars.InteractivityInst.PreviewWindowWidth = GlobalVars.InteractivitySettingViewInst.Width
                    Else
                        GlobalVars.InteractivityInst.PreviewWindowHeight = 500
                        GlobalVars.InteractivityInst.PreviewWindowWidth = 780
                    End If

                    GlobalVars.InteractivityEditorViewInst.Pause()
                    GlobalVars.InteractivityInst.Preview()

                    If (GlobalVars.InteractionManager Is Nothing) Then
                        GlobalVars.InteractionManager = New InteractionManager(GetSingletonINIObject())

                    End If

                    GlobalVars.InteractivityInst.InteractionName = GlobalVars.InteractionManager.GetInteractionName(GlobalVars.InteractivityInst.InteractivityFolderPath & "\Activities\" & GlobalVars.InteractivityInst.InteractivityDLL)

                    objPublishHandler = New PublishHandlerView()
                    objPublishHandler.FilePath = GlobalVars.InteractivityInst.PreviewedOutput
                    objPublishHandler.PreviewHeight = GlobalVars.InteractivitySettingViewInst.Height
                    objPublishHandler.PreviewWidth = GlobalVars.InteractivitySettingViewInst.Width
                    objPublishHandler.Load()
                    objPublishHandler.Show()

                End If
            End If

        Catch exp As Exception

            GlobalVars.InteractivityEditorViewInst.UnPause()
            LogException(exp, "ApplicationController.ProcessCommand_PREVIEW")
        End Try
    End Sub

    'Purpose : This function is to start detailed customization
    'Parameters : none
    'Returns :none
    'Date: 18/8/2004
    Private Function ProcessCommand_DETAILEDCUSTOMIZATION() As Boolean
        ' Opens the detailed customization for the current piece and returns True when it ran.
        ' Without the piece's pack installed, the editor selection is cleared, SavedImClose set to
        ' Yes and False returned. In both cases, a visible expiry notification on the main window
        ' is brought to the front when the essential pack is in extended mode.
        Dim cimXmlDoc As XmlDocument
        Dim ctrl As System.Windows.Forms.Control


        Dim mXmlDatadoc As New XmlDataDocument()
        cimXmlDoc = New XmlDocument()
        Try

            If System.IO.File.Exists(GlobalVars.InteractivityInst.InteractivityFolderPath & "\Activities\" & GlobalVars.InteractivityInst.InteractivityName & ".xml") Then
                mXmlDatadoc.Load(GlobalVars.InteractivityInst.InteractivityFolderPath & "\Activities\" & GlobalVars.InteractivityInst.InteractivityName & ".xml")

                ' The right-to-left flag is the RtoLflag attribute on the Interaction root of
                ' Activities\<name>.xml. A value CBool cannot convert throws; the error is logged
                ' and the function returns False.
                If (Not mXmlDatadoc.Item("Interaction").Attributes("RtoLflag") Is Nothing) AndAlso (CBool(mXmlDatadoc.Item("Interaction").Attributes("RtoLflag").Value)) Then

                    REngineCustomization.Utils.RightLeftAlign = True

                End If
            End If
            cimXmlDoc = Nothing
            Dim nodelist As XmlNodeList = Nothing
            mXmlDatadoc = Nothing

            If (GlobalVars.InteractionManager.CheckIfPackInstalled(GlobalVars.InteractivityInst.InteractivityFolderPath & "\Activities\" & _
                                                                     GlobalVars.InteractivityInst.InteractivityDLL)) Then
                GiveInformationToIB()
                IsActive = False

                GlobalVars.InteractivityEditorViewInst.RefreshInteractivity()
                GlobalVars.InteractionManager.InteractionInfoInst.TextFontName = GlobalVars.EverestMainInst.TextFontName
                GlobalVars.InteractionManager.InteractionInfoInst.TextFontSize = GlobalVars.EverestMainInst.TextFontSize
                ' The manager's WorkerCompleted event calls RefreshInteractivity below, which sets
                ' IsActive back to True and refreshes the editor when the customization's
                ' background work finishes.
                AddHandler GlobalVars.InteractionManager.WorkerCompleted, New EventHandler(AddressOf RefreshInteractivity)
                ' The editor gets the size typed in the settings form. CInt throws on non-numeric
                ' text; the error is logged and the function returns False without customizing.
                REngineCustomization.Utils.InteractionHeight = CInt(GlobalVars.InteractivitySettingViewInst.InteractivitySettingForm.txtInteractivityHeight.Text)
                REngineCustomization.Utils.InteractionWidth = CInt(GlobalVars.InteractivitySettingViewInst.InteractivitySettingForm.txtInteractivityWidth.Text)
                ' IsImport is passed through as the import switch. The returned size and
                ' default-view flag are copied back into the settings view and the model.
                GlobalVars.InteractionManager.Customize(InteractionManager.CustomizationOptions.DetailedCustomization, IsImport)
                GlobalVars.InteractivitySettingViewInst.Height = GlobalVars.InteractionManager.InteractionInfoInst.Height
                GlobalVars.InteractivitySettingViewInst.Width = GlobalVars.InteractionManager.InteractionInfoInst.Width


                GlobalVars.InteractivityInst.IsDefaultView = GlobalVars.InteractionManager.InteractionInfoInst.IsDefaultView
                GlobalVars.InteractivitySettingViewInst.ShowValues()
                IsActive = True
                GlobalVars.InteractivityEditorViewInst.RefreshInteractivity()

                ProcessCommand_DETAILEDCUSTOMIZATION = True
            Else
                GlobalVars.InteractivityEditorViewInst.SelectedInteracivity = Nothing
                REngineCustomization.Utils.SavedImClose = CONST_YES
                ProcessCommand_DETAILEDCUSTOMIZATION = False

            End If
            ' if expire notification is shown then bring it to front
            If Not lObjLicense Is Nothing Then
                ' The essential pack's index into PackList selects whose ExtendedMode decides
                ' whether to look for the notification.
                Dim lintEssentialIndex As Integer = lObjLicense.GetEssentialPackIndex

                ctrl = Nothing
                If lObjLicense.PackList.Item(lintEssentialIndex).ExtendedMode Then
                    For Each ctrl In GlobalVars.EverestMainInst.Controls
                        If ctrl.Name.Equals("ExpiryNotification") And ctrl.Visible Then
                            ctrl.BringToFront()
                            Exit For
                        End If
                    Next
                End If

            End If
        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_DETAILEDCUSTOMIZATION")
        End Try

    End Function
    Private Sub RefreshInteractivity(ByVal sender As Object, ByVal e As EventArgs)
        ' Handler for the manager's WorkerCompleted event, attached in DETAILEDCUSTOMIZATION.
        IsActive = True
        GlobalVars.InteractivityEditorViewInst.RefreshInteractivity()

    End Sub
    'Purpose : This function is to start wizard customization
    'Parameters : none
    'Returns   none
    'Date: 18/8/2004
    Private Sub ProcessCommand_WIZARDCUSTOMIZATION()
        ' Runs the wizard customization when the piece's pack is installed. IsActive is lowered
        ' during the wizard and raised after, with the editor refreshed each time. The returned
        ' size goes into the settings view whether or not the wizard finished; only a finished
        ' wizard rebuilds the embedded editor.
        Try

            If (GlobalVars.InteractionManager.CheckIfPackInstalled(GlobalVars.InteractivityInst.InteractivityFolderPath & "\Activities\" & GlobalVars.InteractivityInst.InteractivityDLL)) Then
                GiveInformationToIB()
                IsActive = False
                GlobalVars.InteractivityEditorViewInst.RefreshInteractivity()
                ' The wizard reads the interactivity's file: the editor saves its copy (unsaved
                ' changes included) there first, by its own save.
                REngineCustomization.Utils.gfrmInteractivityEditor.InteractionInterfaceObject.SaveXMLEventHandler(New Object, New EventArgs)

                GlobalVars.InteractionManager.InteractionInfoInst.TextFontName = GlobalVars.EverestMainInst.TextFontName
                GlobalVars.InteractionManager.InteractionInfoInst.TextFontSize = GlobalVars.EverestMainInst.TextFontSize
                Dim blnFinished As Boolean = GlobalVars.InteractionManager.Customize(InteractionManager.CustomizationOptions.Wizard, False)

                GlobalVars.InteractivitySettingViewInst.Height = GlobalVars.InteractionManager.InteractionInfoInst.Height
                GlobalVars.InteractivitySettingViewInst.Width = GlobalVars.InteractionManager.InteractionInfoInst.Width


                GlobalVars.InteractivitySettingViewInst.ShowValues()
                IsActive = True
                GlobalVars.InteractivityEditorViewInst.RefreshInteractivity()
                ' Finish saved the wizard's values (the editor's copy among them). The editor shown
                ' goes unclosed (a close would write its copy over them) and is made anew from them,
                ' as Detailed Customization makes it; as after Save, closing it saves, not asks.
                If blnFinished Then
                    ' Disposing the embedded form removes it from the panel.
                    ' ShowCustomizationEditor then finds the panel empty and builds a new editor
                    ' from the saved values.
                    GlobalVars.EverestMainInst.pnlDCContainer.Controls(0).Dispose()
                    REngineCustomization.Utils.SavedImClose = CONST_YES
                    REngineCustomization.Utils.SaveFlag = "yes"
                    ShowCustomizationEditor()
                End If
            End If
        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_WIZARDCUSTOMIZATION")
        End Try
    End Sub
    ' Function Parameters : none:
    ' Return : none :-
    ' Date : OCT 27, 2012

    Private Sub ProcessCommand_SHOWTPIDOCUMENT()

        Try
            ' Delegates to the interaction manager, which must already exist; a Nothing manager
            ' throws, and the error is logged.
            GlobalVars.InteractionManager.ShowTPIDocument()
        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_SHOWTPIDOCUMENT")
        Finally
        End Try
    End Sub


    Public Shared Sub Main()

    End Sub

    'Purpose : This function is to set the Paths of Licence Engine and REngineManifestMaker
    'Parameters : none
    'Returns : none
    'Date: 18/8/2004
    Public Function SetPathVariables() As Boolean
        ' Sets the essential pack's folder under IM_Packs and detects the builder from an HKLM
        ' registry key, opened read-only, whose name comes from the string resources. A non-empty
        ' ApplicationPath value becomes _CIMBuilderPath and marks the builder installed; a missing
        ' key or empty value leaves an empty path and not installed. An exception is logged, its
        ' stack trace shown in a message box, and the default False returned.
        Try
            'Set InteractivityBuiderPath
            Dim objKey As Microsoft.Win32.RegistryKey
            _InteractivityBuilderPath = lObjLicense.INIManager.ApplicationInstallPath & "\IM_Packs\" & lObjLicense.INIManager.EssentialPackName & "\"

            objKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(GetString("CIMBUILDER_REGKEY"), False)

            'CIM builder regestry key
            If Not objKey Is Nothing Then
                _CIMBuilderPath = CStr(objKey.GetValue("ApplicationPath"))
                If StrComp(_CIMBuilderPath, "", CompareMethod.Text) <> 0 Then
                    _IsCIMBuilderInstalled = True
                    objKey.Close()
                Else
                    _CIMBuilderPath = ""
                    _IsCIMBuilderInstalled = False
                End If
            Else
                _CIMBuilderPath = ""
                _IsCIMBuilderInstalled = False
            End If


            ' 'Return false if no InteractivityBuilderPath is specified
            If StrComp(_InteractivityBuilderPath, "", CompareMethod.Text) = 0 Then
                Return False
            Else
                _InteractivityBuilderPath = _InteractivityBuilderPath & "\"
            End If

            Return True
        Catch exp As Exception
            LogException(exp, "ApplicationController.SetPathVariables")
            MsgBox(exp.StackTrace)
        End Try
    End Function
    Private Function EncryptMyRaptivityIntegrator()

    End Function
    Public Sub New()
        Dim dllPath As String
        ' The strings library must sit beside the entry assembly. Without it, an error is logged,
        ' a startup error shown, and construction stops before the licence is taken, so
        ' lObjLicense stays Nothing. Otherwise the order matters: licence first, then paths from
        ' it, then the library's settings, then SetPathVariables, which reads the licence's INI
        ' manager.
        Try
            dllPath = Nothing
            dllPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly().Location) & "\REngineStringsManager.dll"
            If Not IO.File.Exists(dllPath) Then

                LogException(New IO.FileNotFoundException(), GetString("Resources_err"))

                MsgBox(GetString("ErrorStartApplication_Message") & GetString("Contact_link"), MsgBoxStyle.Critical)

                Exit Sub
            End If

            'Initialise License Manager 
            lObjLicense = GetSingletonLicenseObject()
            LicenseObject = lObjLicense

            'Initialize all paths from INI and CDT files 
            InitialiseAllPaths(lObjLicense)
            ' The editor's settings and licence objects, which CreateInteractivity, the publisher and
            ' the editor's strings read before any interaction is customized.
            REngineCustomization.Utils.INIManager = lObjLicense.INIManager
            REngineCustomization.Utils.LicenseObject = lObjLicense
            SetPathVariables()
            SetUpdateVersions()

        Catch exp As Exception
            LogException(exp, "ApplicationController:New")

        End Try
    End Sub
    Public Function GetPublishFolderName() As String
        ' The first true setting wins, in the order SCORM 1.2, SCORM 2004, AICC, JavaScript
        ' tracking, shared-object tracking, SFO. With none set, the MFO name is used. Example:
        ' SCORM 2004 and SFO both set give the SCORM 2004 name. Names come from the string
        ' resources, and an exception returns "".
        Try
            If GlobalVars.PublishSettingsViewInst.IsToPublishWithSCORM1_2 Then
                Return GetString("SCORM1_2_Publish")
            ElseIf GlobalVars.PublishSettingsViewInst.IsToPublishWithSCORM2004 Then
                Return GetString("SCORM2004_Publish")
            ElseIf GlobalVars.PublishSettingsViewInst.IsToPublishWithAICC Then
                Return GetString("AICC_Publish")
            ElseIf GlobalVars.PublishSettingsViewInst.IsTrackInJavaScript Then
                Return GetString("Tracking_HTML_Publish")
            ElseIf GlobalVars.PublishSettingsViewInst.IsTrackInSharedObject Then
                Return GetString("Tracking_SO_Publish")
            ElseIf GlobalVars.PublishSettingsViewInst.IsToPublishWithSFO Then
                Return GetString("SFO_Publish_Msg")

            Else
                Return GetString("MFO_Publish_Msg")
            End If

        Catch ex As Exception
            GetPublishFolderName = ""
            LogException(ex, "ApplicationController.GetPublishFolderName")
        Finally

        End Try

    End Function
    Private Sub RegisterRequiredDLLs()
        ' Copies two COM libraries from the program folder into the Windows system folder when
        ' absent; the second is copied from IMLoader2.dll to the name IMLoader.dll. Each is
        ' registered silently with RegSvr32 /s, and each registration finishes before the next
        ' starts. The same ProcessStartInfo and Process objects are reused for both runs.
        Dim systemsFilePath As String
        Dim capicomLocation As String
        Dim regsvroLocation As String
        Dim proInfo As New System.Diagnostics.ProcessStartInfo
        Dim pro As New System.Diagnostics.Process
        Try
            regsvroLocation = System.Environment.GetFolderPath(System.Environment.SpecialFolder.System) & "/RegSvr32.exe"

            capicomLocation = System.Environment.GetFolderPath(System.Environment.SpecialFolder.System) & "/Capicom.dll"
            If Not IO.File.Exists(capicomLocation) Then
                IO.File.Copy(Application.StartupPath & "/Capicom.dll", capicomLocation)
            End If
            proInfo.FileName = regsvroLocation

            proInfo.Arguments = capicomLocation & " /s"
            pro.StartInfo = proInfo
            pro.Start()
            pro.WaitForExit()

            systemsFilePath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.System) & "/IMLoader.dll"
            If Not IO.File.Exists(systemsFilePath) Then
                IO.File.Copy(Application.StartupPath & "/IMLoader2.dll", systemsFilePath)
            End If
            proInfo.FileName = regsvroLocation

            proInfo.Arguments = systemsFilePath & " /s"
            pro.StartInfo = proInfo
            pro.Start()
            pro.WaitForExit()
        Catch exp As Exception
            LogException(exp, "ApplicationController.RegisterRequiredDLLs")
        Finally

        End Try


    End Sub

    'Purpose : This fucntion is to publish the interactivity for LMS
    'Parameters : none
    'Returns : none
    'Date: 20/02/2007
    Private Sub ProcessCommand_PUBLISHTOLMS()
        ' Same publish steps as ProcessCommand_PUBLISH, without the completion messages, followed
        ' by a copy to the send-to folder when one is set and differs from the output folder.
        Dim alstImageFolderName As ArrayList
        Dim objFileCheckForOverWriteView As FileCheckForOverWriteView

        Try
            Dim startValue As Boolean
            startValue = True
            Dim lstrFolderName As String
            If Not Directory.Exists(GlobalVars.InteractivityInst.InteractivityFolderPath & "\\Publish") Then
                Directory.CreateDirectory(GlobalVars.InteractivityInst.InteractivityFolderPath & "\\Publish")
            End If

            'Folder name which will be used for pubishing (a newly created folder)
            lstrFolderName = GetPublishFolderName()

            If Directory.Exists(GlobalVars.InteractivityInst.InteractivityFolderPath & "\Publish\" & lstrFolderName) Then
                If MessageBox.Show(GetString("OverWrite_Message_PartI") & lstrFolderName & GetString("OverWrite_Message_PartII"), INIManager.ApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    GlobalVars.InteractivityInst.PublishedOutput = ""
                    startValue = False
                End If
            End If

            If startValue Then

                If Not GlobalVars.InteractivityInst Is Nothing Then

                    Call ExecuteCommand("SaveInteractivity")

                    GlobalVars.InteractivityInst.PreviewWindowHeight = 500
                    GlobalVars.InteractivityInst.PreviewWindowWidth = 780
                    GlobalVars.InteractivityInst.AssetFolderName = GlobalVars.PublishSettingsViewInst.AssetsFolderName
                    GlobalVars.InteractivityInst.IsMediaAssetsInPublishFolder = CBool(GlobalVars.PublishSettingsViewInst.IsMediaAssetsInPublishFolder)
                    GlobalVars.InteractivityInst.IsToPublishWithSCORM1_2 = GlobalVars.PublishSettingsViewInst.IsToPublishWithSCORM1_2
                    GlobalVars.InteractivityInst.IsToPublishWithSCORM2004 = GlobalVars.PublishSettingsViewInst.IsToPublishWithSCORM2004
                    GlobalVars.InteractivityInst.IsToPublishWithAICC = GlobalVars.PublishSettingsViewInst.IsToPublishWithAICC
                    GlobalVars.InteractivityInst.IsTrackInJavaScript = GlobalVars.PublishSettingsViewInst.IsTrackInJavaScript
                    GlobalVars.InteractivityInst.IsTrackInSharedObject = GlobalVars.PublishSettingsViewInst.IsTrackInSharedObject
                    GlobalVars.InteractivityInst.PublishFolderName = "\" & lstrFolderName
                    GlobalVars.InteractivityInst.IsToPublishWithSFO = GlobalVars.PublishSettingsViewInst.IsToPublishWithSFO
                    GlobalVars.InteractivityInst.ToUseViewSize = GlobalVars.PublishSettingsViewInst.ToUseViewSize

                    If StrComp(GlobalVars.PublishSettingsViewInst.SendToPath, "", CompareMethod.Text) <> 0 Then
                        GlobalVars.InteractivityInst.SendToPath = GlobalVars.PublishSettingsViewInst.SendToPath
                    Else
                        GlobalVars.InteractivityInst.SendToPath = ""
                    End If
                    'setting option type for publishing 
                    GlobalVars.InteractivityInst.Publish()

                    'After publishing, copy the published interactivity to the send-to path
                    If Replace(GlobalVars.InteractivityInst.SendToPath, "\", "/") <> Replace((GlobalVars.InteractivityInst.InteractivityFolderPath & "/Publish" & GlobalVars.InteractivityInst.PublishFolderName), "\", "/") Then
                        If StrComp(GlobalVars.InteractivityInst.SendToPath, "", CompareMethod.Text) <> 0 Then
                            ' SendTo returns a file list or Nothing. A list is shown in the
                            ' overwrite-check view, and CopyFiles then copies that view's
                            ' FileList.
                            alstImageFolderName = GlobalVars.InteractivityInst.SendTo()
                            If Not alstImageFolderName Is Nothing Then
                                objFileCheckForOverWriteView = New FileCheckForOverWriteView()
                                objFileCheckForOverWriteView.FileList = alstImageFolderName
                                objFileCheckForOverWriteView.Load()
                                objFileCheckForOverWriteView.Show()
                                GlobalVars.InteractivityInst.CopyFiles(objFileCheckForOverWriteView.FileList)
                            End If

                        End If
                    End If

                End If
            End If



        Catch exp As Exception
            LogException(exp, "ApplicationController.ProcessCommand_PUBLISHTOLMS")

        Finally
            objFileCheckForOverWriteView = Nothing

            alstImageFolderName = Nothing

        End Try


    End Sub
    'Purpose:   This fucntion is to export the interactivity
    'Parameters:
    'Returns:
    'Date: 18/04/2007 Modified on 07/11/2007
    Public Sub ExportInteractivity(ByVal fileType As REngineCustomization.Utils.ExportFileType)

        ' Exports the current piece in the given file type through the interaction manager. It
        ' uses the same pack check, manager preparation and IsActive/refresh bracketing as the
        ' customizations. The shared licence object is handed to the customization library before
        ' the export.
        Try
            If (GlobalVars.InteractionManager.CheckIfPackInstalled(GlobalVars.InteractivityInst.InteractivityFolderPath & "\Activities\" & GlobalVars.InteractivityInst.InteractivityDLL)) Then
                GiveInformationToIB()
                IsActive = False
                GlobalVars.InteractivityEditorViewInst.RefreshInteractivity()
                GlobalVars.InteractionManager.InteractionInfoInst.TextFontName = GlobalVars.EverestMainInst.TextFontName
                GlobalVars.InteractionManager.InteractionInfoInst.TextFontSize = GlobalVars.EverestMainInst.TextFontSize
                'to pass license path to IB
                REngineCustomization.Utils.LicenseObject = Utils.LicenseObject
                GlobalVars.InteractionManager.ExportInteractivity(fileType)
                IsActive = True
                GlobalVars.InteractivityEditorViewInst.RefreshInteractivity()

            End If
        Catch exp As Exception
            LogException(exp, "ApplicationController.ExportInteractivity")
        End Try
    End Sub

    Public Sub FillIMData_InXMl()
        ' Records one use of the current interaction in UserIMDetails.dll, an XML file despite its
        ' extension, under the all-users data folder. A missing file is first created with an
        ' empty Interactions root. An Interaction with the same swf name has its IMCount raised by
        ' one; otherwise a new one is added with count 1, the pack name and the serial key.
        ' SaveXmlData_InDatabase later sends and removes these entries.
        Dim lstrInteractivityName As String = String.Empty
        Dim lNodeFlashObject As XmlNode
        Dim strWriteHelloTo As StreamWriter
        Dim lstrPackName As String = String.Empty
        Dim lstrIDXPath As String = String.Empty
        Dim _serialkey As String
        Dim intName As String
        Dim _packName As String
        Try
            _serialkey = serialKey
            intName = GlobalVars.InteractivityInst.InteractivitySWF
            _packName = packName

            Dim FlashObjectNode As XmlNode
            lstrIDXPath = AllUsersApplicationDataPath & "\Raptivity\UserIMDetails.dll"
            _xmlDoc = New XmlDocument()
            If Not File.Exists(lstrIDXPath) Then
                strWriteHelloTo = File.CreateText(lstrIDXPath)
                strWriteHelloTo.WriteLine("<?xml version='1.0' encoding='utf-8'?>")
                strWriteHelloTo.WriteLine("<Interactions>")
                strWriteHelloTo.WriteLine("</Interactions>")
                strWriteHelloTo.Close()
                strWriteHelloTo = Nothing
                _xmlDoc.Load(lstrIDXPath)
                If _xmlDoc Is Nothing Then
                    Dim lnode As XmlElement = _xmlDoc.CreateElement("Interactions")
                    _xmlDoc.AppendChild(lnode)
                    _xmlDoc.Save(lstrIDXPath)
                End If

            End If
            _xmlDoc.Load(lstrIDXPath)
            If _xmlDoc IsNot Nothing Then

                lNodeFlashObject = _xmlDoc.SelectSingleNode("//Interactions")
                If lNodeFlashObject IsNot Nothing Then
                    FlashObjectNode = _xmlDoc.SelectSingleNode("//Interactions//Interaction[@swf='" & intName & "']")
                    If FlashObjectNode Is Nothing Then
                        FlashObjectNode = _xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "Interaction", "")
                        AddAttribute(FlashObjectNode, "swf", intName)
                        AddAttribute(FlashObjectNode, "IMCount", "1")
                        AddAttribute(FlashObjectNode, "PackName", _packName)
                        AddAttribute(FlashObjectNode, "SerialKey", _serialkey)
                        lNodeFlashObject.AppendChild(FlashObjectNode)
                    Else
                        ' IMCount is kept as text: "3" is parsed, incremented and stored as "4".
                        FlashObjectNode.Attributes("IMCount").Value = CStr(Integer.Parse(FlashObjectNode.Attributes("IMCount").Value) + 1)
                    End If


                End If
                _xmlDoc.Save(lstrIDXPath)
            End If
        Catch exp As Exception
            LogException(exp, "ApplicationController.FillIMData_InXMl")

        End Try
    End Sub
    Private Sub AddAttribute(ByVal xNode As XmlNode, ByVal attributeName As String, ByVal attributeValue As String)

        Try
            Dim _addXmlAttribute As XmlNode
            _addXmlAttribute = _xmlDoc.CreateNode(XmlNodeType.Attribute, attributeName, "")
            _addXmlAttribute.Value = attributeValue
            xNode.Attributes.SetNamedItem(_addXmlAttribute)
        Catch exp As Exception
            LogException(exp, "ApplicationController.FillIMData_InXMl")

        End Try
    End Sub

    Public Sub FillIMDetails()
        ' Reports one use straight to the usage web address: a GET request with IMName, SerialKey,
        ' PackName and an IMCount of 1 in the query string, and a 5000 ms timeout. The response
        ' body is not read. Any failure, including the timeout, records the use locally through
        ' FillIMData_InXMl instead.
        Dim lstrInteractivityName As String = String.Empty
        Dim _serialkey As String
        Dim intName As String
        Dim _packName As String
        Dim _Count As String
        Dim wRequest As System.Net.WebRequest
        Dim req As String
        req = String.Empty
        _Count = "1"
        Try
            _serialkey = serialKey
            intName = GlobalVars.InteractivityInst.InteractivitySWF
            _packName = packName

            req = "IMName=" + intName + "&SerialKey=" + _serialkey + "&PackName=" + _packName + "&IMCount=" + _Count

            Dim strQuery As String
            strQuery = (req)
            wRequest = System.Net.WebRequest.Create(UserLocationUrlPath & "?" & strQuery)
            wRequest.Timeout = 5000
            Dim response As System.Net.WebResponse = wRequest.GetResponse()
            response.Close()

        Catch exp As Exception
            FillIMData_InXMl()

        End Try
    End Sub
    Public Sub SaveXmlData_InDatabase()
        ' Sends every locally recorded usage entry to the usage web address and removes those the
        ' server accepted. Pass one requests each entry and keeps its swf name when the first 1000
        ' characters of the reply contain "Inserted Successfully". Pass two reloads the file,
        ' removes the first entry with each kept name, and saves after each removal. An exception
        ' in pass one ends the method before any removal, so the file keeps all its entries.
        Dim lstrIDXPath As String = String.Empty
        Dim strResult As String
        Dim wRequest As System.Net.WebRequest
        Dim req As String
        Dim EncryptMessage As String
        Dim myResponseStream As System.IO.Stream
        Dim strWriteHelloTo As StreamWriter
        Dim _serialkey As String
        Dim _packName As String
        Dim _imname As String
        Dim _countNum As String
        Dim lNodeFeedBack As XmlNode
        Dim lNodeToRemove As XmlNode = Nothing
        Dim _SavedIm As ArrayList = New ArrayList()

        Dim strResponseStream As StreamReader
        Dim readChars As Char()
        Dim charsRead As Integer

        _serialkey = String.Empty
        strResult = String.Empty
        req = String.Empty
        EncryptMessage = String.Empty
        _imname = String.Empty
        _packName = String.Empty
        _countNum = String.Empty

        Try


            _serialkey = serialKey


            lstrIDXPath = AllUsersApplicationDataPath & "\Raptivity\UserIMDetails.dll"
            _xmlDoc = New XmlDocument()
            If Not File.Exists(lstrIDXPath) Then
                strWriteHelloTo = File.CreateText(lstrIDXPath)
                strWriteHelloTo.WriteLine("<?xml version='1.0' encoding='utf-8'?>")
                strWriteHelloTo.WriteLine("<Interactions>")
                strWriteHelloTo.WriteLine("</Interactions>")
                strWriteHelloTo.Close()
                strWriteHelloTo = Nothing
                _xmlDoc.Load(lstrIDXPath)
                If _xmlDoc Is Nothing Then
                    Dim lnode As XmlElement = _xmlDoc.CreateElement("Interactions")
                    _xmlDoc.AppendChild(lnode)
                    _xmlDoc.Save(lstrIDXPath)
                End If
            End If
            _xmlDoc.Load(lstrIDXPath)
            If _xmlDoc IsNot Nothing Then

                lNodeFeedBack = _xmlDoc.SelectSingleNode("//Interactions")
                Dim childNodeCount As Integer = 0
                Dim c As Integer = 0
                childNodeCount = lNodeFeedBack.ChildNodes.Count
                For c = 0 To childNodeCount - 1
                    Dim lNodeFO As XmlNode = Nothing
                    lNodeFO = lNodeFeedBack.ChildNodes(c)
                    _imname = lNodeFO.Attributes("swf").Value
                    _packName = lNodeFO.Attributes("PackName").Value
                    _countNum = lNodeFO.Attributes("IMCount").Value
                    req = "IMName=" & _imname & "&SerialKey=" & _serialkey & "&PackName=" & _packName & "&IMCount=" & _countNum
                    wRequest = System.Net.WebRequest.Create(UserLocationUrlPath & "?" & req)
                    wRequest.Timeout = 5000
                    Dim response As System.Net.WebResponse = wRequest.GetResponse()

                    myResponseStream = response.GetResponseStream()

                    strResponseStream = New StreamReader(myResponseStream)
                    ' ReDim (1000) gives 1001 slots. Read fills at most 1000, and charsRead limits
                    ' the string built below.
                    ReDim readChars(1000)
                    charsRead = strResponseStream.Read(readChars, 0, 1000)
                    strResponseStream.Close()
                    response.Close()

                    Dim strRead As String = New String(readChars, 0, charsRead)
                    If strRead.Contains("Inserted Successfully") Then

                        _SavedIm.Add(_imname)
                    End If

                Next


                Dim i As Integer = 0
                For i = 0 To (_SavedIm.Count - 1)
                    Dim lNodeFO As XmlNode = Nothing
                    _xmlDoc.Load(lstrIDXPath)
                    lNodeFeedBack = _xmlDoc.SelectSingleNode("//Interactions")
                    childNodeCount = lNodeFeedBack.ChildNodes.Count
                    lNodeToRemove = Nothing
                    For c = 0 To childNodeCount - 1
                        lNodeFO = Nothing
                        lNodeFO = lNodeFeedBack.ChildNodes(c)
                        If lNodeFO.Attributes("swf").Value = _SavedIm(i) Then
                            lNodeToRemove = lNodeFO
                            Exit For
                        End If

                    Next
                    If lNodeToRemove IsNot Nothing Then
                        lNodeFeedBack.RemoveChild(lNodeToRemove)
                    End If
                    _xmlDoc.Save(lstrIDXPath)
                Next

            End If

        Catch exp As Exception
            LogException(exp, "ApplicationController.SaveXmlData_InDatabase")

        End Try
    End Sub

    Public Sub InteractionEditorClose(ByVal sender As Object, ByVal e As EventArgs)
        ' Handler for the editor's close picture box, also called by DELTEINTERACTIVITY. For an
        ' untitled, unsaved piece it asks Yes/No/Cancel (32 + 1 + 2, as in CLOSEINTERACTIVITY).
        ' Yes closes the editor with saving and runs save-as, No drops the untitled piece, and
        ' Cancel only informs the editor. For a saved piece it closes the editor form and finishes
        ' only when SavedImClose holds "6" or "7". An untitled piece already marked saved gets no
        ' action. Exceptions are swallowed.
        Dim res As Integer

        Try
            REngineCustomization.Utils.InteractivitySavedStatus = GlobalVars.InteractivityInst.InteractivityStatus
            ' to bring focus on flash after close 
            REngineCustomization.Utils.gfrmInteractivityEditor.axFlshInteraction.Focus()


            If GlobalVars.InteractivityInst.InteractivityStatus = 0 Then
                If (Not GlobalVars.InteractivityEditorViewInst Is Nothing) Then
                    If (Not GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm Is Nothing) Then
                        If GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = False Then
                            ' if interactivity not saved then prompt for saving it.
                            If GlobalVars.InteractivityInst.InteractivityStatus = 0 Then
                                res = MsgBox(Utils.GetString("SaveInteractivity_Message") & GlobalVars.InteractivityInst.InteractivityName & " " & Utils.GetString("SaveInteractivityIfNo"), MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore, INIManager.ApplicationName)
                            Else
                                res = MsgBox(Utils.GetString("SaveInteractivity_Message") & GlobalVars.InteractivityInst.InteractivityName & " " & Utils.GetString("SaveInteractivtyIfChanges"), MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore, INIManager.ApplicationName)
                            End If
                            Select Case res
                                Case CONST_YES
                                    cancelFlag = False
                                    REngineCustomization.Utils.SavedImClose = CONST_YES
                                    REngineCustomization.Utils.SaveFlag = "yes"

                                    ' CloseFromEverest receives the Yes flags before save-as runs.
                                    ' If save-as is cancelled, the method returns with the editor
                                    ' still embedded.
                                    REngineCustomization.Utils.gfrmInteractivityEditor.CloseFromEverest(sender, e)
                                    If GlobalVars.InteractivityInst.InteractivityStatus = 0 Then

                                        If Not GlobalVars.ApplicationControllerInst.ExecuteCommand("SaveAsInteractivity") Then
                                            Exit Sub

                                        End If
                                        GlobalVars.InteractivityEditorViewInst.RefreshInteractivity()
                                    Else

                                        GlobalVars.ApplicationControllerInst.ExecuteCommand("SaveInteractivity")
                                    End If
                                    REngineCustomization.Utils.gfrmInteractivityEditor.Close()
                                    RaptivityToolstripMenu.InvisibleToolstripbuttons(False)
                                    ' Finishing a close: the opened list is cleared and the
                                    ' explorer selection emptied. The editor panel is hidden
                                    ' behind the update screen, and every file-menu item that
                                    ' needs an open piece is disabled.
                                    GlobalVars.InteractivityManagerInst.OpenedInteractivitiesList = Nothing

                                    GlobalVars.InteractivityExplorerViewInst.SelectedInteracivity = [String].Empty
                                    GlobalVars.EverestMainInst.pnlDCContainer.Visible = False



                                    GlobalVars.EverestMainInst.pnlUpdateScreen.Visible = True
                                    GlobalVars.EverestMainInst.pnlUpdateScreen.BringToFront()
                                    GlobalVars.EverestMainInst.mnuClose.Enabled = False
                                    GlobalVars.EverestMainInst.mnuSave.Enabled = False
                                    GlobalVars.EverestMainInst.mnuSaveas.Enabled = False
                                    GlobalVars.EverestMainInst.mnuPublish.Enabled = False
                                    GlobalVars.EverestMainInst.mnuAdvanced.Enabled = False
                                    GlobalVars.EverestMainInst.mnuImport.Enabled = False
                                    GlobalVars.EverestMainInst.mnuExport.Enabled = False
                                Case CONST_NO
                                    cancelFlag = False
                                    REngineCustomization.Utils.SavedImClose = CONST_NO
                                    REngineCustomization.Utils.SaveFlag = "no"
                                    GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = True
                                    REngineCustomization.Utils.gfrmInteractivityEditor.CloseFromEverest(sender, e)

                                    If GlobalVars.InteractivityInst.InteractivityStatus = 0 Then

                                        GlobalVars.ApplicationControllerInst.ExecuteCommand("DonotSaveUntiteld")
                                        GlobalVars.ApplicationControllerInst.ExecuteCommand("CloseInteractivity")
                                    End If
                                    REngineCustomization.Utils.gfrmInteractivityEditor.Close()

                                    RaptivityToolstripMenu.InvisibleToolstripbuttons(False)
                                    ' CInt(True) is -1 in Visual Basic, so after No the library's
                                    ' saved status becomes -1, not 0 or 1.
                                    REngineCustomization.Utils.InteractivitySavedStatus = CInt(GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved)

                                    GlobalVars.InteractivityManagerInst.OpenedInteractivitiesList = Nothing
                                    GlobalVars.InteractivityExplorerViewInst.SelectedInteracivity = [String].Empty
                                    GlobalVars.EverestMainInst.pnlDCContainer.Visible = False

                                    GlobalVars.EverestMainInst.pnlUpdateScreen.Visible = True
                                    GlobalVars.EverestMainInst.pnlUpdateScreen.BringToFront()
                                    GlobalVars.EverestMainInst.mnuClose.Enabled = False
                                    GlobalVars.EverestMainInst.mnuSave.Enabled = False
                                    GlobalVars.EverestMainInst.mnuSaveas.Enabled = False
                                    GlobalVars.EverestMainInst.mnuPublish.Enabled = False
                                    GlobalVars.EverestMainInst.mnuAdvanced.Enabled = False
                                    GlobalVars.EverestMainInst.mnuImport.Enabled = False
                                    GlobalVars.EverestMainInst.mnuExport.Enabled = False
                                Case CONST_CANCEL
                                    REngineCustomization.Utils.SavedImClose = CONST_CANCEL
                                    ' Cancel leaves the editor embedded. Only the library is
                                    ' informed, and cancelFlag lets callers stop.
                                    REngineCustomization.Utils.gfrmInteractivityEditor.CloseFromEverest(sender, e)
                                    cancelFlag = True
                            End Select
                        End If
                    End If
                End If
            Else

                ' The editor form is closed before the flag is checked, so it closes whatever
                ' value the flag holds.
                REngineCustomization.Utils.gfrmInteractivityEditor.Close()

                ' "6" and "7" are the Yes and No constants. A save sets "6" and a No or a delete
                ' sets "7", and either completes the close. Any other value sets cancelFlag and
                ' leaves the menus and panels as they are.
                If REngineCustomization.Utils.SavedImClose = "6" Or REngineCustomization.Utils.SavedImClose = "7" Then
                    cancelFlag = False
                    GlobalVars.InteractivityEditorViewInst.SelectedInteractivityForm.IsSaved = True
                    RaptivityToolstripMenu.InvisibleToolstripbuttons(False)
                    GlobalVars.InteractivityManagerInst.OpenedInteractivitiesList = Nothing
                    GlobalVars.InteractivityExplorerViewInst.SelectedInteracivity = [String].Empty
                    GlobalVars.EverestMainInst.pnlDCContainer.Visible = False
                    GlobalVars.EverestMainInst.pnlUpdateScreen.Visible = True
                    GlobalVars.EverestMainInst.pnlUpdateScreen.BringToFront()
                    GlobalVars.EverestMainInst.mnuClose.Enabled = False
                    GlobalVars.EverestMainInst.mnuSave.Enabled = False
                    GlobalVars.EverestMainInst.mnuSaveas.Enabled = False
                    GlobalVars.EverestMainInst.mnuPublish.Enabled = False
                    GlobalVars.EverestMainInst.mnuAdvanced.Enabled = False
                    GlobalVars.EverestMainInst.mnuImport.Enabled = False
                    GlobalVars.EverestMainInst.mnuExport.Enabled = False
                Else
                    cancelFlag = True
                End If
            End If
        Catch exp As Exception

        End Try
    End Sub


End Class
