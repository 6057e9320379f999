' Shared application state and helpers used across the program: loaded packs and categories,
' current selections, path fields derived at startup, paging constants and menu colours. It also
' provides helpers for logging, resource strings, registry lookups, menu buttons and thumbnail
' conversion. Every member is Shared, so the whole process sees a single copy of this state. Some
' helpers need INIObject or LicObject assigned first. Each helper except LogException catches its
' own exceptions and passes them to LogException, so callers get empty, Nothing or default results
' instead of errors.
Imports REnginePathManager.REnginePathManager
Imports REnginePermitManager.REnginePermitManager
Imports System.Windows.Forms
Imports System.Reflection
Imports System.IO
Imports Microsoft.Win32
Imports RaptivityButton
Public Class Common

#Region "Delegate Declarations"
    Public Delegate Sub formDelegate()
#End Region

#Region "Constants and Global variables"

    '------------------------------------------------------------------------------------------
    ' Name          :CLASSNAME
    ' Type          :Constant
    ' Description   :class Name for error logging
    '------------------------------------------------------------------------------------------
    Private Const CLASSNAME As String = "Common"


    ''' <summary>
    ''' As an enum field it starts as Flash, value 0, until assigned.
    ''' </summary>
    Public Shared ThumbnailStyle As ThumbnailStyles


    'Variabls containing the collection of Raptivity Interactivities(in Pack format), Categories, Fla files
    Public Shared AllPacks As PackList
    Public Shared SelectPacks As PackList
    ''' <summary>
    ''' Favourites and examples are single Category objects, so their entries live in each
    ''' category's Interactivities list.
    ''' </summary>
    Public Shared MyFavorites As Category
    Public Shared MyExamples As Category
    Public Shared MyLearningTheories As PackList
    Public Shared SelectedInteractivity As Interactivity
    ''' <summary>
    ''' Starts as Nothing while the flag below starts False; the two are set independently of each
    ''' other.
    ''' </summary>
    Public Shared SearchedInteractivities As InteractivityList = Nothing
    Public Shared blnSearchedInteractivities As Boolean

    'Variables containing the path from all over the application
    Public Shared RaptivityPath As String
    ''' <summary>
    ''' These path fields stay unset until SetPathVariables fills them, and any field after the
    ''' point where that method fails keeps its previous value.
    ''' </summary>
    Public Shared RaptivityCorePackPath As String
    Public Shared RaptivityCoreInteractivitiesPath As String
    Public Shared RaptivityCoreFlashPath As String
    Public Shared RaptivityCoreIDXPath As String
    Public Shared RaptivityCoreImagesPath As String
    Public Shared RaptivityCorePicsPath As String
    Public Shared RaptivityCoreSamplePath As String
    Public Shared RaptivityCoreVideoPath As String
    Public Shared RaptivityCoreSoundPath As String
    ''' <summary>
    ''' Both XML paths sit in the machine-wide IDX folder built by SetPathVariables, so every
    ''' Windows user on the machine shares the same files.
    ''' </summary>
    Public Shared AllUsersMyFavoritesXmlPath As String
    Public Shared AllUsersMyExamplesXmlPath As String
    Public Shared IMPacksFolderPath As String
    Public Shared PackMetaDataFilePath As String
    Public Shared SamplesRelativePath As String
    Public Shared AllUsersAppDataPath As String
    Public Shared AllUsersIDXPath As String
    Public Shared HelpFilePath As String

    Public Shared SampleImagePath As String 'Full qualified path of sample image image

    'Max. sizes for each page
    Public Const MAX_PER_PAGE_PACKS_COUNT As Integer = 12
    Public Const MAX_PER_PAGE_CATAGORIES_COUNT As Integer = 12
    Public Const MAX_PER_PAGE_INTERACTIVITIES_COUNT As Integer = 4

    ''' <summary>
    ''' The row counts pair with the page sizes above: 12 / 4 = 3 for packs and categories, and 4 /
    ''' 2 = 2 for interactivities.
    ''' </summary>
    Public Const PACKS_ROW_COUNT As Integer = 4
    Public Const CATAGORIES_ROW_COUNT As Integer = 4
    Public Const INTERACTIVITIES_ROW_COUNT As Integer = 2

    '---------------------------------------------------------------------------------------------
    'Control names of current Page, Current Packname, Category Name and Interactivity Name
    Public Shared MenuExtensions As MenuExtensionList
    ''' <summary>
    ''' Navigation state shared by every screen; only one set of values exists per process, so the
    ''' last writer wins.
    ''' </summary>
    Public Shared CurrentPage As String
    Public Shared CurrentParent As String
    Public Shared CurrentCategory As String
    Public Shared sampleName As String
    Public Shared packName As String
    Public Shared mouseHoverCheck As Boolean
    Public Shared ITPackCheck As Boolean

    '------------------------------------------------------------------------------------------
    'Colors settings for the menu
    Public Shared MENU_BACK_COLOR As Color = Color.Transparent
    ''' <summary>
    ''' These are Shared fields rather than constants because VB Const cannot hold a Color
    ''' structure, and they can be reassigned at run time.
    ''' </summary>
    Public Shared MENU_FORE_COLOR As Color = Color.Black
    Public Shared MENU_SELECTED_COLOR As Color = Color.DarkCyan

    '------------------------------------------------------------------------------------------
    ' Name          :_splash as Loader
    ' Type          :Object
    ' Description   :used for showing the splash screen
    '------------------------------------------------------------------------------------------
    Private Shared _splash As Loader

    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SystemParametersInfo")> _
    Private Shared Sub SystemParametersInfo(ByVal uiAction As UInteger, ByVal uiParam As UInteger, ByRef pvParam As Integer, ByVal fWinIni As UInteger)
    End Sub

    ''' <summary>
    ''' Created during type initialisation, so it is not Nothing unless reassigned; keys use the
    ''' default case-sensitive string comparer.
    ''' </summary>
    Public Shared Theories As New Dictionary(Of String, Pack)

    ''' <summary>
    ''' Can serve as a text box's custom autocomplete source; entries added here persist for the
    ''' life of the process.
    ''' </summary>
    Public Shared ChachedSearchStrings As New AutoCompleteStringCollection

    ''' <summary>
    ''' Must be assigned before CreateButton, which reads its AppName inside its Try.
    ''' </summary>
    Public Shared LicObject As REnginePermitManager.REnginePermitManager.License

    ''' <summary>
    ''' Must be assigned before SetPathVariables, GetAppName or GetIMPackMetaDataPath, which each
    ''' read it without a Nothing check.
    ''' </summary>
    Public Shared INIObject As REnginePathManager.REnginePathManager.INIFile

    '------------------------------------------------------------------------------------------
    Public Shared ExceptionLogger As New FusionExceptionHandler.ExceptionHandler
#End Region

    ''' <summary>
    ''' Logs every exception occured in the execution to the error log.
    ''' </summary>
    ''' <param name="pObjException">Exception object</param>
    ''' <param name="pstrErrorSource">Exception message</param>
    ''' <remarks>All other need not create instance for ErrorLogger to log any exception again to avoid duplicate entries.</remarks>
    Public Shared Sub LogException(ByRef pObjException As Exception, _
                                    ByVal pstrErrorSource As String)
        ' All exceptions go through the one shared logger to the same log file name, with the
        ' caller's label as the source. This method has no Try of its own, so a failure inside the
        ' logger propagates into whichever Catch block called it.
        ExceptionLogger.LogException(pObjException, "IB_ErrorLog.txt", pstrErrorSource, "")
    End Sub

    '---------------------------------------------------------------------------------------------
    ' Name            :GetRaptivityPaths
    ' Description     :Return path of Raptivity from register
    '---------------------------------------------------------------------------------------------
    Private Shared Function GetRaptivityPaths() As String
        Dim registryObj As RegistryKey = Nothing
        Dim _path As String = String.Empty
        Try
            registryObj = Registry.LocalMachine.OpenSubKey(GetString("RaptivityRegKey"), False)
            If (IsNothing(registryObj)) Then
                _path = ""
            Else
                'More than 1 application path also can be stored, each path are separated with , or ;
                _path = CStr(registryObj.GetValue(GetString("AppPathRegKey")) & "," & registryObj.GetValue(GetString("IMPackMetaDataPathRegKey")))
                registryObj.Close()
            End If
        Catch ex As Exception
            LogException(ex, "Common.GetRaptivityApplicationPath")
        Finally
            registryObj = Nothing
        End Try
        Return _path
    End Function

    '------------------------------------------------------------------------------------------
    ' Procedure Name :SetPathVariables   
    ' Purpose        :Sets the path variables of the application
    '------------------------------------------------------------------------------------------
    Public Shared Sub SetPathVariables()
        ' Order matters because the core-pack paths are derived from the metadata path read first.
        ' A single Try covers every step, so the first exception leaves all later fields
        ' untouched.
        Try
            ' The trailing backslash added here is trimmed off again when the help path is built
            ' below.
            RaptivityPath = INIObject.ApplicationInstallPath + "\"
            PackMetaDataFilePath = GetIMPackMetaDataPath()

            ' CommonApplicationData is the machine-wide folder shared by all users, not a per-user
            ' profile folder.
            AllUsersAppDataPath = [Environment].GetFolderPath([Environment].SpecialFolder.CommonApplicationData)
            ' Segments are joined by hand with '/', which Windows path APIs accept alongside '\'.
            ' An empty application name from GetAppName produces a doubled slash in the result.
            AllUsersIDXPath = AllUsersAppDataPath & "/" & Common.GetAppName() & "/" & GetString("InteractivitiesFolderName") & "/" & GetString("IDXFolderName")

            SamplesRelativePath = GetString("SamplesRelativePath")

            AllUsersMyFavoritesXmlPath = Path.Combine(AllUsersIDXPath, GetString("MyFavoritesDLLName"))
            AllUsersMyExamplesXmlPath = Path.Combine(AllUsersIDXPath, GetString("MyExamplesDLLName"))


            'Below define path for essential pack present in install directory
            IMPacksFolderPath = PackMetaDataFilePath.Substring(0, PackMetaDataFilePath.LastIndexOf("\"))
            ' The essential pack folder name comes from the INI object, not from the registry.
            RaptivityCorePackPath = IMPacksFolderPath + "/" & INIObject.EssentialPackName
            ' Path.Combine inserts '\', so these paths mix the '/' from the line above with
            ' backslashes.
            RaptivityCoreIDXPath = Path.Combine(RaptivityCorePackPath, GetString("IDXFolderName"))
            RaptivityCoreImagesPath = Path.Combine(RaptivityCorePackPath, GetString("ImagesFolderName"))
            RaptivityCoreInteractivitiesPath = Path.Combine(RaptivityCorePackPath, GetString("InteractivitiesFolderName"))
            RaptivityCoreFlashPath = Path.Combine(RaptivityCorePackPath, GetString("FlashFolderName"))
            RaptivityCorePicsPath = Path.Combine(RaptivityCorePackPath, GetString("PicsFolderName"))
            RaptivityCoreSamplePath = Path.Combine(RaptivityCorePackPath, SamplesRelativePath)
            RaptivityCoreVideoPath = Path.Combine(RaptivityCorePackPath, GetString("VideoFolderName"))
            RaptivityCoreSoundPath = Path.Combine(RaptivityCorePackPath, GetString("SoundFolderName"))
            ' Path.Combine returns its second argument alone when that argument is rooted, which
            ' is why both sides are trimmed. For example, install path C:\App becomes C:\App\,
            ' which is trimmed to C:\App. A help name of /help.chm is trimmed to help.chm, giving
            ' C:\App\help.chm.
            HelpFilePath = Path.Combine(RaptivityPath.Trim("\"c), GetString("HelpFileName").Trim("/"c))
        Catch ex As Exception
            LogException(ex, "Common.SetPathVariables")
        End Try
    End Sub

    '------------------------------------------------------------------------------------------
    ' Procedure Name :GetString function
    ' Parameter List : prmKey = Key value for the resource String  
    ' Data Type      :String                    
    ' Purpose        :To get the resource string
    '------------------------------------------------------------------------------------------
    Private Shared _resManager As New System.Resources.ResourceManager("RaptivityObjects.ResourceSink", System.Reflection.Assembly.GetExecutingAssembly())
    Public Shared Function GetString(ByRef prmKey As String) As String
        Dim retString As String = String.Empty
        Try
            ' ResourceManager.GetString returns Nothing for an unknown key, so a missing resource
            ' reaches callers as Nothing. The empty default survives only when the lookup throws,
            ' such as when the resource set itself cannot be found.
            retString = _resManager.GetString(prmKey)
        Catch ex As Exception
            LogException(ex, "Common.GetString")
        End Try
        Return retString
    End Function

    ''' <summary>
    ''' GetAppName does not read this field; it takes the name from the INI object.
    ''' </summary>
    Public Shared ApplicationName As String
    '------------------------------------------------------------------------------------------
    ' Procedure Name :CreateButton function
    ' Purpose        :To Create Button for the menu
    '------------------------------------------------------------------------------------------
    Public Shared Function CreateButton() As RaptivityButton.VistaButton
        Dim btn As New RaptivityButton.VistaButton
        Try
            ' Three case-insensitive name checks choose between two colour sets, since the last
            ' two branches set identical values. Any other name keeps the button's default
            ' colours. If LicObject or its AppName is Nothing, this line throws before any
            ' styling, so the button comes back without the size, font and alignment settings
            ' below.
            If LicObject.AppName.ToLower().Equals("raptivity presenter") Then
                btn.GlowColor = Color.FromArgb(149, 0, 0)
                btn.BackColor = Color.FromArgb(149, 0, 0)
                btn.ShineColor = Color.FromArgb(172, 53, 42)
            ElseIf LicObject.AppName.ToLower().Equals("sitejazzer desktop") Then
                btn.GlowColor = Color.FromArgb(6, 103, 65)
                btn.BackColor = Color.FromArgb(0, 53, 9)
                btn.ShineColor = Color.FromArgb(255, 255, 255)
            ElseIf LicObject.AppName.ToLower().Equals("raptivity") Then
                btn.GlowColor = Color.FromArgb(6, 103, 65)
                btn.BackColor = Color.FromArgb(0, 53, 9)
                btn.ShineColor = Color.FromArgb(255, 255, 255)
            End If
            btn.AlternativeFocusBorderColor = Color.Orange
            btn.TextImageRelation = TextImageRelation.ImageAboveText
            btn.ImageAlign = ContentAlignment.TopCenter
            ' The button is 120 wide by 133 high, with the image placed above the text.
            btn.Height = 133
            btn.Width = 120
            btn.Font = New Font("Arial", 9, FontStyle.Regular)
        Catch ex As Exception
            LogException(ex, "Common.CreateButton")
        End Try
        Return btn

    End Function

    '---------------------------------------------------------------------------------------------
    ' Name            :GetAppName
    '---------------------------------------------------------------------------------------------
    Public Shared Function GetAppName() As String
        ' Returns an empty string instead of throwing when the INI object is missing or its read
        ' fails.
        Try
            Return INIObject.ApplicationName
        Catch ex As Exception
            LogException(ex, "Common.GetAppName")
            Return ""
        End Try
    End Function

    '------------------------------------------------------------------------------------------
    ' Procedure Name :GetThumbnailFromInteractivity function
    ' Parameter List : prmInteractivity As Interactivity = Interactivity object
    ' Data Type      :InteractionThumbnail                    
    ' Purpose        :Adding fields present in IDX file to Thumbnail object
    '------------------------------------------------------------------------------------------
    Public Shared Function GetThumbnailFromInteractivity(ByVal prmInteractivity As Interactivity) As InteractionThumbnail
        Dim _thmb As InteractionThumbnail
        Try
            _thmb = New InteractionThumbnail
            ' A Nothing interactivity still yields a new thumbnail with every field at its
            ' default; the method returns Nothing only after a caught exception.
            If Not IsNothing(prmInteractivity) Then
                _thmb.Name = prmInteractivity.Name
                _thmb.Help = prmInteractivity.Description
                _thmb.CategoryName = prmInteractivity.CategoryName
                ' Each full path is split into file and folder. For example, a codebase of
                ' C:\P\flash\quiz.swf gives Codebase quiz.swf and FlashLocation C:\P\flash. The
                ' IDX path splits the same way into XMLSource and IDXFilePath.
                _thmb.Codebase = Path.GetFileName(prmInteractivity.Codebase)
                _thmb.FlashLocation = Path.GetDirectoryName(prmInteractivity.Codebase)
                _thmb.IDXFilePath = Path.GetDirectoryName(prmInteractivity.IDXFilePath)
                _thmb.XMLSource = Path.GetFileName(prmInteractivity.IDXFilePath)
                ' The same pack name fills both Pack and PackName.
                _thmb.Pack = prmInteractivity.PackName
                _thmb.PackName = prmInteractivity.PackName
                ' Only the folder of the sample file is kept; the file name is dropped.
                _thmb.SampleFilePath = Path.GetDirectoryName(prmInteractivity.SampleFilePath)
                _thmb.Arr508 = prmInteractivity.Is508Compliant.ToString
                _thmb.Information508 = prmInteractivity.Standard508Information
                _thmb.FlexiIM = prmInteractivity.IsFlexibilityEnabled.ToString
                _thmb.FlexibilityInformation = prmInteractivity.FlexibilityInformation
                _thmb.Sound = prmInteractivity.IsSoundEnabled.ToString
                _thmb.SoundInformation = prmInteractivity.SoundInformation
                _thmb.Version = prmInteractivity.Version
                _thmb.Height = prmInteractivity.Height
                _thmb.Width = prmInteractivity.Width
                _thmb.IsSnapEnabled = prmInteractivity.IsSnapEnabled
                _thmb.SnapInformation = prmInteractivity.SnapInformation
                _thmb.IsXMLImportExportEnabled = prmInteractivity.IsXMLImportExportEnabled
                _thmb.XMLImportExportInformation = prmInteractivity.XMLImportExportInformation
                ' The HTML5 values get their own Try so that a failure reading them leaves
                ' IsHTML5Enabled False and HTML5Information Nothing. The rest of the thumbnail is
                ' still returned, and nothing is logged for that failure.
                Try

                    _thmb.IsHTML5Enabled = prmInteractivity.IsHTML5Enabled
                    _thmb.HTML5Information = prmInteractivity.HTML5Information
                Catch ex As Exception

                End Try
            End If
            Return _thmb
        Catch ex As Exception
            LogException(ex, "Common.GetThumbnailFromInteractivity")
        End Try
        Return Nothing
    End Function
    '---------------------------------------------------------------------------------------------
    ' Name            :GetIMPackMetaDataPath
    ' Description     :Return Path of IMPackMetadatapath from register
    '---------------------------------------------------------------------------------------------
    Public Shared Function GetIMPackMetaDataPath() As String
        Dim registryObj As RegistryKey = Nothing
        Dim metaDataPath As String = Nothing
        Try
            ' Opens the key named by the INI object under HKEY_LOCAL_MACHINE for reading only. A
            ' missing key gives an empty string, and a missing value gives Nothing because
            ' CStr(Nothing) is Nothing. Any exception is logged and also leaves Nothing, the
            ' initial value.
            registryObj = Registry.LocalMachine.OpenSubKey(INIObject.RegistryKey, False)
            If (IsNothing(registryObj)) Then
                metaDataPath = ""
            Else

                metaDataPath = CStr(registryObj.GetValue("IMPackMetaDataPath"))
                registryObj.Close()
            End If

        Catch ex As Exception
            LogException(ex, "Common.GetIMPackMetaDataPath")
        Finally
            registryObj = Nothing
        End Try
        Return metaDataPath
    End Function

    '------------------------------------------------------------------------------------------------------------------------------------------
    Public Enum ThumbnailStyles
        ''' <summary>
        ''' Explicit values 0 and 1 keep stored or cast integers mapping to the same styles even if
        ''' the members are reordered.
        ''' </summary>
        Flash = 0
        Image = 1
    End Enum

    ''' <summary>
    ''' Starts as Nothing; only one default menu exists for the whole process.
    ''' </summary>
    Public Shared DefaultMenu As MenuItem

    ''Variables for Drag and Drop Operations insertion
    Public Shared SlideList As List(Of System.Windows.Forms.Control)
    ''' <summary>
    ''' Neither slide list is created here, so both stay Nothing until code assigns them.
    ''' </summary>
    Public Shared SelectedSlideList As List(Of System.Windows.Forms.Control)
    Public Shared PPTFilePath As String

End Class
