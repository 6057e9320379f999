' Shared state and helpers for the interaction editor: editor-wide flags, media and temp paths,
' current undo/redo command objects, font settings, and a few utilities used throughout the
' program. Two separate logs exist. The import log is a single shared FileStream/StreamWriter pair
' that must be opened with OpenLog, written with Log and released with CloseLog, in that order.
' The error log is appended to IB_ErrorLog.txt, either through the shared ExceptionHandler or
' directly by the ErrLog overloads. Resource strings come from a ResourceManager created lazily on
' first use, and SetPathVariables derives the default media folders from the builder path set
' beforehand.
Option Strict Off
Option Explicit On 

Imports REnginePathManager.REnginePathManager
Imports REnginePermitManager.REnginePermitManager
Imports System.Resources
Imports Microsoft.Win32.RegistryHive
Imports Microsoft.Win32.RegistryKey
Imports Microsoft.Win32
Imports System.IO
Imports System.Text

Partial Public NotInheritable Class Utils
    ''' <summary>
    ''' Backing fields for InteractionWidth and InteractionHeight; both stay 0 until the properties
    ''' are assigned, and they are independent of the INTERACTION_WIDTH and INTERACTION_HEIGHT
    ''' constants.
    ''' </summary>
    Private Shared _InteractionWidth As Integer
    Private Shared _InteractionHeight As Integer
    Private Shared _setBGImage As Boolean
    Public Shared gbSetBGImage As Boolean
    ''' <summary>
    ''' Single logger instance created at type initialization and shared by every LogException call
    ''' in the process.
    ''' </summary>
    Private Shared ExceptionLogger As New FusionExceptionHandler.ExceptionHandler()
    Private Shared _showApplyGlobalSettings As Boolean = False
    Private Shared _applyGlobalSettings As Boolean = False

    'Global Variable
    Public Shared lObjAryLst As New System.Collections.ArrayList
    Public Shared TitleFont As String = ""
    Public Shared TitleFontColour As String
    Public Shared Instructionfont As String = ""
    Public Shared InstructionFontColour As String
    Public Shared OtherFont As String = ""
    Public Shared OtherFontColour As String
    Public Shared mblnCleanTemplate As Boolean 'If the value is true,blank template is loaded 
    Public Shared mblnRightToLeftAlign As Boolean 'If the value is true,then Right To Left Alignment is applied
    Public Shared lObjInteractionInterface As New InteractionInterface()
    Public Shared cancelFlagCheck As Boolean
    Public Shared mediaParentCheck As Boolean
    Public Shared mblnShowProperty As Boolean

    Public Shared hyperCheck As Boolean
    Public Shared hyperText As String
    Public Shared NoFlag As Boolean
    Public Shared countFlag As Integer

    Public Shared chkChanged As Boolean
    Public Shared newClickCheck As Boolean
    Public Shared newClickTest As Boolean
    Public Shared bulletCheck As Boolean
    Public Shared CheckAdv As Boolean
    Public Shared checkBlankClick As Boolean
    Public Shared rtolNoFlag As Boolean
    Public Shared addCheck As Boolean
    Public Shared exitCheck As Boolean
    Public Shared IsFinishClicked As Boolean = False

    Public Shared startDateString As Date
    Public Shared endDateString As Date
    Public Shared mgstrActivityBuilderPath As String
    Public Shared mgstrHelpFileName As String
    Public Shared mgstrPicturePath As String
    Public Shared mgstrSoundPath As String
    Public Shared mgstrVideoPath As String
    Public Shared mgstrDefaultPicsPath As String
    Public Shared mgstrDefaultSoundPath As String
    Public Shared mgstrDefaultVideoPath As String
    Public Shared gfrmInteractivityEditor As frmInteractionEditor
    Public Shared gfrmInteractivityWizard As frmInteractionWizard

    Public Shared mstrTempFolderPath As String
    Public Shared mstrFlashPath As String

    'defect 4841
    Public Shared gblnUndoRedoFlag As Boolean
    Public Shared mblnChangedFlag As Boolean
    'defect 4841
    Public Shared gstrOriginalText As String
    Public Shared gObjTextChangeObject As TextChangeCommand
    Public Shared gsHelpFileName As String
    Public Shared UndoStack As Stack
    Public Shared RedoStack As Stack
    Public Shared mstrMyExampleXMLPath As String
    Public Const gOk As String = "OK"
    Public Const gCancel As String = "CANCEL"

    'defect 6410
    Public Shared gObjHeightWidthChangeObject As HeightWidthChangeCommand
    Public Shared gObjFlipObject As FlipImageCommand
    Public Shared gObjRotateObject As RotateImageCommand
    Public Shared gObjScaleObject As ScaleImageCommand
    Public Shared gObjBrowseObject As BrowseImageCommand
    Public Shared gblnIsColorThemeApplied As Boolean 'Param 7729
    Public Shared gblnIsGlobalFontApplied As Boolean 'Param 7729
    Public Shared gObjGlobalFontChangeCommand As GlobalFontChangeCommand 'Param 7729
    Public Shared gObjColorThemeChanged As ColorThemeChangeCommand 'Param 7729
    Public Shared gstColorThemePath As String


    Public Shared chkRightLeft As CheckBox = Nothing
    Public Shared gblnIsOlderVersionInteractivity As Boolean 'defect 9513

    'width and height values for Publishing window defect 3709
    Public Const INTERACTION_WIDTH As Integer = 715 'defect 7506
    Public Const INTERACTION_HEIGHT As Integer = 500

    'Param 6245
    Private Shared fs As FileStream
    Private Shared sw As StreamWriter
    Public Shared gObjGlobalSettingsChangedCommand As GlobalSettingsChangedCommand
    Public Shared IsGSUndoRedo As Boolean
    Public Shared gObjCurrentPoppedItem As GlobalSettingsChangedCommand
    Public Shared IsGSUndoRedoFlag As Boolean
    'Following constant is used for CAPICOM encryption
    Private Const ENCRYPTION_PASSWORD As String = "<ENCRYPTION_PASSWORD>"
    Private Const CAPICOM_ENCRYPTION_ALGORITHM_RC2 As Integer = 0
    Private Const CAPICOM_ENCRYPTION_KEY_LENGTH_40_BITS As Integer = 1

    Private Shared lObjINIManager As INIFile
    Private Shared lObjLicense As REnginePermitManager.REnginePermitManager.License

    Private Shared links As Dictionary(Of String, String)

    Private Shared IsAddinGeneratedRTF As Boolean
    Public Const OPTION_NOT_AVAILABLE As String = "This option is not available"
    Public Shared lObjRTB As RichTextControl = New RichTextControl()

    Private Shared _undusedFiles As Dictionary(Of String, Boolean)

    Public Shared _importLogFile As String = String.Empty

    Private Shared _selectedTreeNode As TreeNode = Nothing

    ''' <summary>
    ''' Private font cache, separate from the public GlobalFont dictionary declared below, even
    ''' though both map strings to Font objects.
    ''' </summary>
    Private Shared _globalFont As Dictionary(Of String, Font) = New Dictionary(Of String, Font)
    Private Shared _globalFontObject As Dictionary(Of String, String) = New Dictionary(Of String, String)

    ''' <summary>
    ''' Resolved once when the type is initialized; SetPathVariables builds the temp folder and
    ''' example paths on top of the all-users path.
    ''' </summary>
    Public Shared AllUsersApplicationDataPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)
    Public Shared UserApplicationData As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)

    Public Shared GlobalFont As New Dictionary(Of String, Font)

    Public Shared ServerPath As String = "http://licensing.example/productLicense"

    Public Shared gbBGImageName As String = String.Empty

    Public Shared collectionCount As Integer = 0
    Public Shared AS3StringSeparator As String = "#@@R@@#"
    Public Shared CharacterCollectionSize As String = "1"
    Public Shared QuestionCollection As Boolean = True

    Public Shared IsAudioItemSelected As Boolean = False
    Public Shared IsFeedbackTypeSelected As Boolean = False 'Param 4444
    Public Shared SelectedQuestionType As String = "Multiple Choice"
    Public Shared SelectedFeedbackType As String = String.Empty 'Param 4444
    Public Shared FeedbackTypeForChoiceFeedback As String = "Feedback By Choice" 'Param 4444

    Public Shared UndoToolstripButton As ToolStripButton = Nothing 'param 3110
    Public Shared RedoToolstripButton As ToolStripButton = Nothing 'param 3110

    Public Shared InteractivitySavedStatus As Integer = 0 'param 2934
    Public Shared SaveFlag As String = "no" 'Param 2934

    Public Shared FittoViewRadioButton As RadioButton = Nothing 'Param 2934
    Public Shared DefaultViewRadioButton As RadioButton = Nothing 'Param 2934

    Public Shared HTML5PublishClick As Boolean = False
    Public Shared IsHTML5Enabled As Boolean = False
    'Param 5190 (Setting Tooltip panel as public,so that it will be accessible from bottom panel)
    Public Shared ToolTipPanel As Panel = Nothing
    Public Shared InteractivityName As String = String.Empty
    Public Shared SavedImClose As String = "6" 'Param 6471
    Public Shared MoveLeftRadioButton As RadioButton = Nothing
    Public Shared MoveRightRadioButton As RadioButton = Nothing
    Public Shared DCAlignment As String = "Right"

    'param 6190
    Public Shared INPUT_PARAMETERS As String = "Basic Settings"
    Public Shared OUTPUT_PARAMETERS As String = "Output Parameters"
    Public Shared Is_IE_Compatible As Boolean = True
    Public Shared RtoLFlagCheck As Boolean = False
    Public Shared IsXmlImport As Boolean = False


    ''' <summary>
    ''' Created on the first GetString call and reused afterwards; both GetString overloads share
    ''' it.
    ''' </summary>
    Private Shared myManager As ResourceManager = Nothing
    Public Shared gblnIsUndoClicked As Boolean = False
    Public Shared gblnIsRedoClicked As Boolean = False
    Public Shared gstrCurrentColorTheme As String = Nothing
    Public Shared gblnIsFontChanged As Boolean = False
    Public Shared gstrPreviousGlobalFont As String = Nothing
    Public Shared gsApplicationInstalledPath As String = ""

#Region " Win32 File Stuff..."

    ' Attributes for the GetFileAttributes() function.
    'to get the true attributes of file
    Public Const Normal As Short = 0
    Public Const ReadOnly_Renamed As Short = 1
    Public Const Hidden As Short = 2
    Public Const System_Renamed As Short = 4
    Public Const Volume As Short = 8
    Public Const Directory As Short = 16
    Public Const Archive As Short = 32
    Public Const Alias_Renamed As Short = 1024
    Public Const Compressed As Short = 2048

#End Region

    ''' <summary>
    ''' Wraps mgstrActivityBuilderPath; assign it before calling SetPathVariables, which
    ''' concatenates folder names directly onto this value.
    ''' </summary>
    Public Shared Property InteractivityBuilderPath() As String
        Get
            Return mgstrActivityBuilderPath
        End Get
        Set(ByVal value As String)
            mgstrActivityBuilderPath = value
        End Set
    End Property

    ''' <summary>
    ''' Path used by OpenLog; it must be set first, because FileMode.Create is given this exact
    ''' value.
    ''' </summary>
    Public Shared Property ImportLogFile() As String
        Get
            Return _importLogFile
        End Get
        Set(ByVal value As String)
            _importLogFile = value
        End Set
    End Property

    Public Shared Property ShowApplyGlobalSettings() As Boolean
        Get
            Return _showApplyGlobalSettings
        End Get
        Set(ByVal value As Boolean)
            _showApplyGlobalSettings = value
        End Set
    End Property

    Public Shared Property ShowProperty() As Boolean
        Get
            Return mblnShowProperty
        End Get
        Set(ByVal value As Boolean)
            mblnShowProperty = value
        End Set
    End Property

    Public Shared Property ApplyGlobalSettings() As Boolean
        Get
            Return _applyGlobalSettings
        End Get
        Set(ByVal value As Boolean)
            _applyGlobalSettings = value
        End Set
    End Property

    Public Shared Property SetBGImage() As Boolean
        Get
            Return _setBGImage
        End Get
        Set(ByVal value As Boolean)
            _setBGImage = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the private _globalFontObject dictionary itself, so callers that change the returned
    ''' dictionary change the shared state.
    ''' </summary>
    Public Shared Property GlobalFontObject() As Dictionary(Of String, String)
        Get
            Return Utils._globalFontObject
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            Utils._globalFontObject = value
        End Set
    End Property

    Public Shared Property BlankTemplate() As Boolean
        Get
            Return mblnCleanTemplate
        End Get
        Set(ByVal value As Boolean)
            mblnCleanTemplate = value
        End Set
    End Property

    Public Shared Property RightLeftAlign() As Boolean
        Get
            Return mblnRightToLeftAlign
        End Get
        Set(ByVal value As Boolean)
            mblnRightToLeftAlign = value
        End Set
    End Property

    Public Shared Property CancelClick() As Boolean
        Get
            Return cancelFlagCheck
        End Get
        Set(ByVal value As Boolean)
            cancelFlagCheck = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the tree node last stored by callers; it starts as Nothing, so readers must handle
    ''' that case.
    ''' </summary>
    Public Shared Property SelectedTreeNode() As TreeNode
        Get
            Return _selectedTreeNode
        End Get
        Set(ByVal value As TreeNode)
            _selectedTreeNode = value
        End Set
    End Property

    Public Shared Property InteractionWidth() As Integer
        Get
            Return _InteractionWidth
        End Get
        Set(ByVal value As Integer)
            _InteractionWidth = value
        End Set
    End Property

    Public Shared Property InteractionHeight() As Integer
        Get
            Return _InteractionHeight
        End Get
        Set(ByVal value As Integer)
            _InteractionHeight = value
        End Set
    End Property

    ''' <summary>
    ''' Passes the exception and its source to the shared ExceptionHandler with the fixed file name
    ''' IB_ErrorLog.txt. The same file name is used by the ErrLog overloads, although those build
    ''' their own path from INIManager.LogFilePath.
    ''' </summary>
    Public Shared Sub LogException(ByRef pObjException As Exception, ByVal pstrErrorSource As String)
        'Log the exception with the help of logger dll
        ExceptionLogger.LogException(pObjException, "IB_ErrorLog.txt", pstrErrorSource, "")
    End Sub
    ''' <summary>
    ''' FileMode.Create truncates any existing file at ImportLogFile, so each OpenLog starts an
    ''' empty log. FileShare.ReadWrite lets other readers and writers open the file while it is
    ''' held. A failure is logged rather than thrown, leaving fs and sw with whatever values they
    ''' had before.
    ''' </summary>
    Public Shared Sub OpenLog()
        Try
            'Param 6245 start
            fs = New FileStream(_importLogFile, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            sw = New StreamWriter(fs)
        Catch ex As Exception
            LogException(ex, "Utils.Log")
        End Try
    End Sub
    ''' <summary>
    ''' Writes through the shared StreamWriter, which buffers its output; lines are only certain to
    ''' reach the file once CloseLog closes the writer. If OpenLog was never called, sw is Nothing,
    ''' and the resulting exception is caught and logged instead of reaching the caller.
    ''' </summary>
    Public Shared Sub Log(ByVal message As String)
        Try
            sw.WriteLine(message)
        Catch ex As Exception
            LogException(ex, "Utils.Log")
        End Try
    End Sub

    ''' <summary>
    ''' The writer is closed before the stream so its buffered lines are flushed into fs first;
    ''' closing fs first would drop anything still buffered. The fields are not reset to Nothing, so
    ''' Log calls made after this go to a closed writer and end up in the catch handler.
    ''' </summary>
    Public Shared Sub CloseLog()
        Try
            'Close Stream writer
            If Not sw Is Nothing Then
                sw.Close()
                sw.Dispose()
            End If
            'Close File Stream
            If Not fs Is Nothing Then
                fs.Close()
                fs.Dispose()
            End If
            'Param 6245 end
        Catch ex As Exception
            LogException(ex, "Utils.Log")
        End Try
    End Sub
    'param 7294 start
    Public Shared Function ErrLog(ByVal pstrErrorSource As String, ByVal pstrErrorDescription As String, Optional ByVal pbRaiseEexception As Boolean = False) As Boolean
        Dim lobjStreamWriter As StreamWriter
        Dim lstrErrTimeStr As String
        ' Plain concatenation, so LogFilePath is expected without a trailing separator.
        Dim lstrLogFile As String = INIManager.LogFilePath & "\IB_ErrorLog.txt"
        ' Day and month are written without zero padding in day/month/year order, and the time
        ' uses the current culture's short time format, so entries from differently configured
        ' machines can look different.
        lstrErrTimeStr = System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & _
                         "/" & System.DateTime.Now.Year.ToString() & " " & _
                         System.DateTime.Now.ToShortTimeString
        ' Both branches return a writer positioned at the end of the file; CreateText is used only
        ' when the file does not exist yet.
        If System.IO.File.Exists(lstrLogFile) Then
            lobjStreamWriter = System.IO.File.AppendText(lstrLogFile)
        Else
            lobjStreamWriter = System.IO.File.CreateText(lstrLogFile)
        End If

        lobjStreamWriter.WriteLine("Error occured on : " & lstrErrTimeStr)
        lobjStreamWriter.WriteLine("Source : " & pstrErrorSource)
        lobjStreamWriter.WriteLine("Error Description : " & pstrErrorDescription & vbNewLine)
        ' Closing flushes the entry and releases the file so the next ErrLog call can reopen it.
        lobjStreamWriter.Close()
        lobjStreamWriter = Nothing
    End Function

    ''param 7294

    ''param 7670 start
    Public Shared Sub ErrLog(ByVal pintErrLnNo As Integer, ByVal pintErr As Integer, ByVal pstrErrorDescription As String, _
                                        ByVal pbRaiseEexception As Boolean, ByVal pstrErrorSource As String, ByVal pstrParent As String)
        Dim lobjStreamWriter As StreamWriter
        Dim lstrErrTimeStr As String
        Dim lstrLogFile As String = INIManager.LogFilePath & "\IB_ErrorLog.txt"
        lstrErrTimeStr = System.DateTime.Now.Day.ToString() & "/" & System.DateTime.Now.Month.ToString() & _
                         "/" & System.DateTime.Now.Year.ToString() & " " & _
                         System.DateTime.Now.ToShortTimeString
        If System.IO.File.Exists(lstrLogFile) Then
            lobjStreamWriter = System.IO.File.AppendText(lstrLogFile)
        Else
            lobjStreamWriter = System.IO.File.CreateText(lstrLogFile)
        End If
        lobjStreamWriter.WriteLine("Error occured on : " & lstrErrTimeStr)
        lobjStreamWriter.WriteLine("Source : " & pstrParent & "." & pstrErrorSource)
        lobjStreamWriter.WriteLine("Error Description : " & pstrErrorDescription & vbNewLine)

        lobjStreamWriter.Close()
        lobjStreamWriter = Nothing
    End Sub
    ''''param 7670 end

    Public Shared Function GetString(ByRef pId As Integer) As String
        Try
            If myManager Is Nothing Then
                myManager = REngineCustomization.Utils.GetResourceManager()
            End If

            Return myManager.GetString("str" & pId)
        Catch ex As Exception
            REngineCustomization.Utils.LogException(ex, "Utils.getString")
        End Try

    End Function

    ''' <summary>
    ''' Uses the key exactly as given and shares the lazily created manager with the numeric
    ''' overload; errors are logged and produce Nothing.
    ''' </summary>
    Public Shared Function GetString(ByRef str As String) As String
        Try
            If myManager Is Nothing Then
                myManager = REngineCustomization.Utils.GetResourceManager()
            End If

            Return myManager.GetString(str)
        Catch ex As Exception
            REngineCustomization.Utils.LogException(ex, "Utils.getString")
        End Try
    End Function

    ''' <summary>
    ''' Builds a font from a name, a size and style switches. The style starts at Regular (0), and
    ''' each enabled flag is added; because the flags are distinct bits, addition acts like Or, so
    ''' bold plus italic gives 1 + 2 = 3 (Bold Or Italic). If the Font constructor throws, for
    ''' example on a size of zero or less, the error is logged and Nothing is returned.
    ''' </summary>
    Public Shared Function ReturnFont(ByVal pstrName As String, ByVal pintSize As Integer, ByVal pbBold As Boolean, ByVal pbItalics As Boolean, Optional ByVal pbUnderLine As Boolean = False) As Font
        Dim lobjFontstyle As FontStyle


        Dim lobjCleanFont As Font
        Dim lobjFont As System.Drawing.Font
        Try
            If pbBold Then
                lobjFontstyle += FontStyle.Bold
            End If

            If pbItalics Then
                lobjFontstyle += FontStyle.Italic
            End If

            If pbUnderLine Then
                lobjFontstyle += FontStyle.Underline
            End If

            lobjFont = New Font(pstrName, pintSize, lobjFontstyle)
            If Not IsNothing(lobjFont) Then
                lobjCleanFont = lobjFont
            End If
        Catch ex As Exception
            REngineCustomization.Utils.LogException(ex, "Utils.ReturnFont")
        Finally
            ' Only clears the local reference; the font already copied to lobjCleanFont is still
            ' returned.
            lobjFont = Nothing
        End Try
        Return lobjCleanFont
    End Function

    ''' <summary>
    ''' Derives the temp, Flash, default media and example paths from mgstrActivityBuilderPath and
    ''' the all-users application data folder. The builder path must end with a separator, because
    ''' folder names are appended directly; for example, "C:\IB\" gives "C:\IB\Pics\". Returns True
    ''' when every assignment succeeds, or False after logging an exception.
    ''' </summary>
    Public Shared Function SetPathVariables() As Boolean
        Try
            'The Path variables are set from Activity builder
            mgstrActivityBuilderPath = mgstrActivityBuilderPath

            'defect 4585 
            mstrTempFolderPath = AllUsersApplicationDataPath & "\" & INIManager.ApplicationName & "\Interactivities\temp"


            ' Unlike the three media paths below, this path has no trailing separator, so callers
            ' must add one before appending a file name.
            mstrFlashPath = mgstrActivityBuilderPath & "Flash"

            mgstrDefaultPicsPath = mgstrActivityBuilderPath & "Pics\"
            mgstrDefaultSoundPath = mgstrActivityBuilderPath & "Waves\"
            mgstrDefaultVideoPath = mgstrActivityBuilderPath & "Video\"

            'Parameter 7694
            mstrMyExampleXMLPath = AllUsersApplicationDataPath & "\" & INIManager.ApplicationName & "\Interactivities" & _
                "\\IDX\MyExamples.dll"

            Return True
        Catch ex As Exception
            LogException(ex, "Utils.SetPathVariables")
            Return False
        End Try

    End Function
End Class
