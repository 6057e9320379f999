' Holds one interactivity's settings and file locations, and turns them into files on disk: the
' interactivity XML file, its folder with Activities, Pics, Waves and Video subfolders, a preview
' page, and published output with optional SCORM 1.2, SCORM 2004 or AICC tracking files.
' GetDetails fills the private fields from the interactivity file, and Save or WriteINTFile write
' them back. _FolderPath, _DLLName, _SWFName and _InteractivityName feed the file paths the class
' builds. Preview and Publish assemble HTML and JavaScript text through GetHTMLCode,
' GetHTMLCodeForSFOAndSCORM and GetJSFileCode, which read the publish flags and the _IsPreview
' field, so those flags must be set before the call. Publishing with SFO goes through SFOPublish;
' SendTo then copies the publish folder elsewhere, and CopyFiles overwrites the files the user
' chose, all sharing GlobalVars.InteractionManager, which several methods create on first use.
Option Explicit On
Imports ICSharpCode.SharpZipLib
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports REngineChabby
Imports RaptivityObjects.Rules
Imports RaptivityObjects
Imports REngineInteractionManager
Imports RaptivityObjects.Common
Imports RaptivityLibrary

Public Class InteractivityModel

    Private Const CLASSNAME As String = "InteractivityModel"
    ''' <summary>
    ''' Base name for the interactivity file, the .js and .html pages, the SFO swf and the xml
    ''' activity file. On SaveAs, CreateDirectoryStructre replaces it with the last part of the
    ''' target folder's path.
    ''' </summary>
    Dim _InteractivityName As String
    Dim _InteractionName As String
    Dim _Date As String
    ''' <summary>
    ''' Full path of the interactivity XML file itself. GetDetails, Save, SavePath and WriteINTFile
    ''' all load and save this file. CreateDirectoryStructre sets it to
    ''' &lt;folder&gt;\&lt;name&gt;&lt;extension&gt; in both of its modes.
    ''' </summary>
    Dim _Path As String
    ''' <summary>
    ''' Root folder holding Activities, Pics, Waves, Video and the Preview and Publish folders.
    ''' SaveAs moves it to the new folder only after the media has been copied from the old one.
    ''' </summary>
    Dim _FolderPath As String
    ''' <summary>
    ''' File name of the activity file inside Activities. The interaction manager reads the output
    ''' type, flags, pack details, maximum score and media lists from
    ''' &lt;folder&gt;\Activities\&lt;this name&gt;.
    ''' </summary>
    Dim _DLLName As String
    ''' <summary>
    ''' File name of the movie in Activities. Publish copies it, the pages load it by this name, and
    ''' CopyHtml5Files uses its base name to find the HTML5 templates.
    ''' </summary>
    Dim _SWFName As String
    Dim _OutPutType As String
    ''' <summary>
    ''' _Height and _Width are the view size. The published page uses the swf size below unless
    ''' ToUseViewSize is set, while preview always uses the view size.
    ''' </summary>
    Dim _Height As Integer
    Dim _Width As Integer
    Dim _Top As Integer
    Dim _Left As Integer
    Dim _Version As String
    Dim _PackName As String
    Dim _PublishedOutput As String
    Dim _PreviewOutput As String

    ''' <summary>
    ''' Initial movie size; the constructor sets it to 780 by 500. GetDetails sets 0 for an empty
    ''' attribute but falls back to 500 or 780 when the attribute is missing. CreateInteractivity
    ''' copies it into the view size unless it is 0.
    ''' </summary>
    Dim _swfHeight As Integer
    Dim _swfWidth As Integer
    ''' <summary>
    ''' Destination folder for SendTo and CopyFiles; SendTo creates it when missing.
    ''' </summary>
    Dim _SendToPath As String
    ''' <summary>
    ''' Subfolder of the publish folder that receives the movie and media. A blank or
    ''' whitespace-only name puts everything in the publish folder itself, and so does setting
    ''' IsMediaAssetsInPublishFolder to True.
    ''' </summary>
    Dim _AssetFolderName As String
    Dim _IsMediaAssetsInPublishFolder As Boolean

    ''' <summary>
    ''' Starts at 1; Save and SaveAs put it back to 1, clearing the other bits listed on
    ''' InteractivityStatus.
    ''' </summary>
    Dim _ObjectStatus As Integer = 1
    Dim _isSCOCompliant As Boolean
    Dim _isSFOCompliant As Boolean
    Dim _IsToPublishWithSFO As Boolean
    Dim _IsToPublishWithSCORM1_2 As Boolean
    Dim _IsToPublishWithSCORM2004 As Boolean
    Dim _IsToPublishWithAICC As Boolean
    Dim _IsTrackInJavaScript As Boolean
    Dim _IsTrackInSharedObject As Boolean
    Dim _IsDefaultView As Boolean

    ''' <summary>
    ''' Suffix appended directly to "Publish": "_web" gives &lt;folder&gt;\Publish_web, and an empty
    ''' or Nothing value gives &lt;folder&gt;\Publish.
    ''' </summary>
    Dim _PublishFolderName As String
    Dim _SharedObjectName As String
    Dim _IsToUseViewSize As Boolean
    ''' <summary>
    ''' True only while Preview runs, and its Finally block resets it. While it is set, GetHTMLCode
    ''' and GetHTMLCodeForSFOAndSCORM size the movie by the view size instead of the swf size.
    ''' </summary>
    Dim _IsPreview As Boolean
    ''' <summary>
    ''' These four fields are declared without a type, so they hold Object values; that is why the
    ''' constructor converts them with CInt. CONST_HEIGHT and CONST_WIDTH are the fallback when a
    ''' swf size is 0.
    ''' </summary>
    Dim CONST_HEIGHT = 500
    Dim CONST_WIDTH = 780
    Dim CONST_LEFT = 0
    Dim CONST_TOP = 0

    ''' <summary>
    ''' Size of the window in which GetHTMLCode centers the movie. Both values stay 0 until a caller
    ''' sets them, and then the movie is placed at 0,0.
    ''' </summary>
    Dim _PreviewWindowHeight As Integer
    Dim _PreviewWindowWidth As Integer
    ''' <summary>
    ''' GetHTML5ComplianceFlag fills this from the activity file. Preview copies the HTML5 template
    ''' files only while it is True.
    ''' </summary>
    Dim _isHTML5Enabled As Boolean = False
    Dim _interactionVersion As Double
    Dim _xmlImportExportEnabled As Boolean
#Region " Properties "

    ' Property :   ToUseViewSize
    ' Purpose  :   To Set/Get ViewSize
    Public Property ToUseViewSize() As Boolean
        Get
            Return _IsToUseViewSize
        End Get
        Set(ByVal Value As Boolean)
            _IsToUseViewSize = Value
        End Set
    End Property
    Public Property SCOCompliant() As Boolean
        Get
            Return _isSCOCompliant
        End Get
        Set(ByVal Value As Boolean)
            _isSCOCompliant = Value
        End Set
    End Property
    Public Property SFOCompliant() As Boolean
        Get
            Return _isSFOCompliant
        End Get
        Set(ByVal Value As Boolean)
            _isSFOCompliant = Value
        End Set
    End Property
    ''' <summary>
    ''' When several tracking flags are True, the publish code takes SCORM 1.2 before SCORM 2004,
    ''' and SCORM before AICC, when it picks schema files, script files, page script tags and the
    ''' tracking branch of the script.
    ''' </summary>
    Public Property IsToPublishWithSCORM1_2() As Boolean
        Get
            Return _IsToPublishWithSCORM1_2
        End Get
        Set(ByVal Value As Boolean)
            _IsToPublishWithSCORM1_2 = Value
        End Set
    End Property
    Public Property IsToPublishWithSCORM2004() As Boolean
        Get
            Return _IsToPublishWithSCORM2004
        End Get
        Set(ByVal Value As Boolean)
            _IsToPublishWithSCORM2004 = Value
        End Set
    End Property
    Public Property IsToPublishWithAICC() As Boolean
        Get
            Return _IsToPublishWithAICC
        End Get
        Set(ByVal Value As Boolean)
            _IsToPublishWithAICC = Value
        End Set
    End Property
    ''' <summary>
    ''' JavaScript tracking takes precedence over shared-object tracking when both are set, because
    ''' GetJSFileCode and GetJSFileCodeForTracking test the JavaScript flag first.
    ''' </summary>
    Public Property IsTrackInJavaScript() As Boolean
        Get
            Return _IsTrackInJavaScript
        End Get
        Set(ByVal Value As Boolean)
            _IsTrackInJavaScript = Value
        End Set
    End Property
    Public Property IsTrackInSharedObject() As Boolean
        Get
            Return _IsTrackInSharedObject
        End Get
        Set(ByVal Value As Boolean)
            _IsTrackInSharedObject = Value
        End Set
    End Property
    Public Property IsDefaultView() As Boolean
        Get
            Return _IsDefaultView
        End Get
        Set(ByVal Value As Boolean)
            _IsDefaultView = Value
        End Set
    End Property
    ''' <summary>
    ''' With this flag set, Publish hands the build to SFOPublish, which produces a single swf.
    ''' Outside preview, GetJSFileCode then leaves out the PassVar function and its getvar branch.
    ''' </summary>
    Public Property IsToPublishWithSFO() As Boolean
        Get
            Return _IsToPublishWithSFO
        End Get
        Set(ByVal Value As Boolean)
            _IsToPublishWithSFO = Value
        End Set
    End Property
    ''' <summary>
    ''' Exposed as Object but stored in an Integer field, so the implicit conversion fails for a
    ''' value that is not numeric.
    ''' </summary>
    Public Property swfHeight() As Object
        Get
            Return _swfHeight
        End Get
        Set(ByVal Value As Object)
            _swfHeight = Value
        End Set
    End Property
    Public Property swfWidth() As Object
        Get
            Return _swfWidth
        End Get
        Set(ByVal Value As Object)
            _swfWidth = Value
        End Set
    End Property

    'Type of output - Swf or jsfl etc
    Public Property OutPutType() As String
        Get
            Return _OutPutType
        End Get
        Set(ByVal Value As String)
            _OutPutType = Value
        End Set
    End Property
    Public Property SendToPath() As String
        Get
            Return _SendToPath
        End Get
        Set(ByVal Value As String)
            _SendToPath = Value
        End Set
    End Property
    Public Property PublishedOutput() As String
        Get
            Return _PublishedOutput
        End Get
        Set(ByVal Value As String)
            _PublishedOutput = Value
        End Set
    End Property
    Public Property PreviewedOutput() As String
        Get
            Return _PreviewOutput
        End Get
        Set(ByVal Value As String)
            _PreviewOutput = Value
        End Set
    End Property
    Public Property IsMediaAssetsInPublishFolder() As Boolean
        Get
            Return _IsMediaAssetsInPublishFolder
        End Get
        Set(ByVal Value As Boolean)
            _IsMediaAssetsInPublishFolder = Value
        End Set
    End Property
    Public Property AssetFolderName() As String
        Get
            Return _AssetFolderName
        End Get
        Set(ByVal Value As String)
            _AssetFolderName = Value
        End Set
    End Property

    'Name of the interactivity
    Public Property InteractivityName() As String
        Get
            Return _InteractivityName
        End Get
        Set(ByVal Value As String)
            _InteractivityName = Value
        End Set
    End Property
    Public Property InteractionName() As String
        Get
            Return _InteractionName
        End Get
        Set(ByVal Value As String)
            _InteractionName = Value
        End Set
    End Property


    'Date of the interactivity
    Public Property InteractivityDate() As String
        Get
            Return _Date
        End Get
        Set(ByVal Value As String)
            _Date = Value
        End Set
    End Property

    'Path of the interactivity
    Public Property InteractivityPath() As String
        ' Property :   InteractivityPath
        ' Purpose  :   To Set/Get path of the interactivity

        Get
            Return _Path
        End Get
        Set(ByVal Value As String)
            _Path = Value
        End Set
    End Property


    'FolderPath of the interactivity
    Public Property InteractivityFolderPath() As String
        ' Property :   InteractivityFolderPath
        ' Purpose  :   To Set/Get the FolderPath

        Get
            ' The path keeps its case: the file system may tell cases apart. Callers that compare
            ' paths ignore case.
            Return _FolderPath
        End Get
        Set(ByVal Value As String)
            _FolderPath = Value
        End Set
    End Property


    'DLLName of the interactivity
    Public Property InteractivityDLL() As String
        ' Property :   InteractivityDLL
        ' Purpose  :   To Set/Get DLL name of the interactivity

        Get
            Return _DLLName
        End Get
        Set(ByVal Value As String)
            _DLLName = Value
        End Set
    End Property


    'SWfName of the interactivity
    Public Property InteractivitySWF() As String
        ' Property :   InteractivitySWF
        ' Purpose  :   To Set/Get name of the Swf for the interactivity

        Get
            Return _SWFName
        End Get
        Set(ByVal Value As String)
            _SWFName = Value
        End Set
    End Property


    'OutputTypeName of the interactivity
    Public Property InteractivityOutputType() As String
        ' Property :   InteractivityOutputType
        ' Purpose  :   To Set/Get name of the Output Type name for the interactivity

        Get
            Return _OutPutType
        End Get
        Set(ByVal Value As String)
            _OutPutType = Value
        End Set
    End Property


    'Height of the interactivity
    Public Property InteractivityHeight() As Integer
        ' Property :   InteractivityHeight
        ' Purpose  :   To Set/Get Height for the interactivity

        Get
            Return _Height
        End Get
        Set(ByVal Value As Integer)
            _Height = Value
        End Set
    End Property


    'Width of the interactivity
    Public Property InteractivityWidth() As Integer
        ' Property :   InteractivityWidth
        ' Purpose  :   To Set/Get Width for the interactivity

        Get
            Return _Width
        End Get
        Set(ByVal Value As Integer)
            _Width = Value
        End Set
    End Property
    'Top  property of the interactivity
    Public Property InteractivityTop() As Integer
        ' Property :   InteractivityTop
        ' Purpose  :   To Set/Get Top for the interactivity

        Get
            Return _Top
        End Get
        Set(ByVal Value As Integer)
            _Top = Value
        End Set
    End Property

    'Left property of the interactivity
    Public Property InteractivityLeft() As Integer
        ' Property :   InteractivityLeft
        ' Purpose  :   To Set/Get Left for the interactivity

        Get
            Return _Left
        End Get
        Set(ByVal Value As Integer)
            _Left = Value
        End Set
    End Property


    'Version Number property of the interactivity
    Public Property InteractivityVersion() As String
        ' Property :   InteractivityVersion
        ' Purpose  :   To Set/Get Version Number for the interactivity

        Get
            Return _Version
        End Get
        Set(ByVal Value As String)
            _Version = Value
        End Set
    End Property

    'Status of the interactivity
    Public Property InteractivityStatus() As Integer
        ' Property :   InteractivityStatus
        ' Purpose  :   To Set/Get Status for the interactivity

        ' 1 -opened 0001
        ' 2 -modified 0010
        ' 4 -dirty 0100

        Get
            Return _ObjectStatus
        End Get
        Set(ByVal Value As Integer)
            _ObjectStatus = Value
        End Set
    End Property
    ' Property :   PreviewWindowWidth
    ' Purpose  :   To Set/Get the Width of the Preview window
    Public Property PreviewWindowWidth() As Integer
        Get
            Return _PreviewWindowWidth
        End Get
        Set(ByVal Value As Integer)
            _PreviewWindowWidth = Value
        End Set
    End Property

    ' Property :   PreviewWindowHeight
    ' Purpose  :   To Set/Get the Height of the Preview window
    Public Property PreviewWindowHeight() As Integer
        Get
            Return _PreviewWindowHeight
        End Get
        Set(ByVal Value As Integer)
            _PreviewWindowHeight = Value
        End Set
    End Property
    ' Property :   PublishFolderName
    ' Purpose  :   To Set/Get the PublishFolderName
    Public Property PublishFolderName() As String
        Get
            Return _PublishFolderName
        End Get
        Set(ByVal Value As String)
            _PublishFolderName = Value
        End Set
    End Property
    ' Property :   SharedObjectName
    ' Purpose  :   To Set/Get the SharedObjectName
    Public Property SharedObjectName() As String
        Get
            Return _SharedObjectName
        End Get
        Set(ByVal Value As String)
            _SharedObjectName = Value
        End Set
    End Property
    'Get/Set Property to use to determine if Interaction has Batch processing enabled
    Public Property XMLImportExportEnabled() As Boolean
        Get
            Return _xmlImportExportEnabled
        End Get
        Set(ByVal Value As Boolean)
            _xmlImportExportEnabled = Value
        End Set
    End Property
    ' Property :   PackName
    ' Purpose  :   To Set/Get the PackName
    Public Property PackName() As String
        Get
            Return _PackName
        End Get
        Set(ByVal Value As String)
            _PackName = Value
        End Set
    End Property
    Public Property IsHTML5Enabled() As Boolean
        Get
            Return _isHTML5Enabled
        End Get
        Set(ByVal value As Boolean)
            _isHTML5Enabled = value
        End Set
    End Property
#End Region

#Region " Constructor "

    ''' <summary>
    ''' Starts with a 780 by 500 movie at 0,0, so the swf size is nonzero when nothing is loaded;
    ''' CreateInteractivity copies these values into the view size.
    ''' </summary>
    Public Sub New()
        _Height = CInt(CONST_HEIGHT)
        _Width = CInt(CONST_WIDTH)
        _Top = 0
        _Left = 0
        _swfHeight = 500
        _swfWidth = 780
    End Sub
#End Region

#Region " Create Interactivity "

    ''' <summary>
    ''' Creates a new interactivity from _FolderPath and _InteractivityName, which must be set
    ''' before the call. It lays out the folders and the blank file, fills in the date, version,
    ''' size and position, then writes them with WriteINTFile. Any exception is logged and gives
    ''' False.
    ''' </summary>
    Public Function CreateInteractivity() As Boolean
        Try
            ' Points _Path at the new blank file, which WriteINTFile then loads and fills.
            CreateDirectoryStructre("", "New")
            'Setting the properties of the Project

            _Date = System.DateTime.Today.ToShortDateString
            _Version = ApplicationControllerInst.EvrestVersion
            ' A swf size of 0 falls back to the constants: _swfWidth 1024 gives a view width of
            ' 1024, while _swfWidth 0 gives CONST_WIDTH, 780. Height works the same way, with 500.
            If _swfHeight <> 0 Then
                _Height = _swfHeight
            Else
                _Height = CONST_HEIGHT
            End If
            If _swfWidth <> 0 Then
                _Width = _swfWidth
            Else
                _Width = CONST_WIDTH
            End If
            _Top = CONST_TOP
            _Left = CONST_LEFT

            If Me.WriteINTFile = False Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".CreateInteractivity")
            Return False
        Finally
        End Try
    End Function
#End Region


#Region " Directory Structure "
    ''' <summary>
    ''' Lays out an interactivity folder: Activities, Pics, Waves and Video under it, and the
    ''' interactivity file &lt;folder&gt;\&lt;name&gt;&lt;extension&gt;. "New" makes the file for _FolderPath and
    ''' _InteractivityName from the blank layout below. "SaveAs" makes folderPath, named after its
    ''' last part, copies the Activities files there under the new name (Quiz1.dll becomes
    ''' Quiz2.dll) and the interactivity file, and points this object at them; SaveAs then copies
    ''' the media itself.
    ''' </summary>
    Private Function CreateDirectoryStructre(ByVal folderPath As String, ByVal mode As String) As Boolean
        Dim strOldName As String
        Dim strOldFolder As String
        Dim strNewPath As String
        Try
            ' The old name and folder are kept before the name changes, because the copy loop
            ' below reads from the old Activities folder and renames the files named after the old
            ' interactivity.
            If mode = "SaveAs" Then
                strOldName = _InteractivityName
                strOldFolder = _FolderPath
                ' The new name is the last part of the target folder's path. The trailing
                ' backslash is trimmed first, so a path given as D:\Work\Quiz2\ still ends in
                ' Quiz2.
                _InteractivityName = ParseFileName(folderPath.TrimEnd("\"c))
            Else
                folderPath = _FolderPath
            End If
            ' CreateDirectory does nothing for a folder that already exists, so saving into an
            ' existing folder keeps the files that are already there.
            Directory.CreateDirectory(folderPath & "\Activities")
            Directory.CreateDirectory(folderPath & "\Pics")
            Directory.CreateDirectory(folderPath & "\Waves")
            Directory.CreateDirectory(folderPath & "\Video")
            strNewPath = folderPath & "\" & _InteractivityName & INIManager.FileExtension

            If mode = "SaveAs" Then
                For Each strFile As String In Directory.GetFiles(strOldFolder & "\Activities")
                    Dim strFileName As String = ParseFileName(strFile)
                    ' A file is renamed only when its base name equals the old name, ignoring
                    ' case. The extension is kept, so Quiz1.xml becomes Quiz2.xml and other files
                    ' keep their names. Every copy overwrites an existing target.
                    If StrComp(Path.GetFileNameWithoutExtension(strFileName), strOldName, CompareMethod.Text) = 0 Then
                        strFileName = _InteractivityName & Path.GetExtension(strFileName)
                    End If
                    File.Copy(strFile, folderPath & "\Activities\" & strFileName, True)
                Next
                ' _DLLName follows the same rename, so the new interactivity file refers to the
                ' copied activity file.
                If StrComp(Path.GetFileNameWithoutExtension(_DLLName), strOldName, CompareMethod.Text) = 0 Then
                    _DLLName = _InteractivityName & Path.GetExtension(_DLLName)
                End If
                ' The HTML5 folder is copied only when the target has none, so HTML5 files already
                ' in the target are left as they are.
                If Directory.Exists(strOldFolder & "\HTML5") And Not Directory.Exists(folderPath & "\HTML5") Then
                    Microsoft.VisualBasic.FileIO.FileSystem.CopyDirectory(strOldFolder & "\HTML5", folderPath & "\HTML5")
                End If
                ' The new interactivity file starts as a copy of the old one. SaveAs later
                ' rewrites its attributes through WriteINTFile.
                File.Copy(_Path, strNewPath, True)
            Else
                ' The blank interactivity file: WriteINTFile fills in every attribute.
                File.WriteAllText(strNewPath, "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf & _
                    "<" & CONST_INTERACTIVITY_ROOT & " name="""" path="""" date="""" version="""" eVersion="""" importexportflag=""False"">" & vbCrLf & _
                    "  <" & CONST_INTERACTIVITY_NODENAME & " swfName="""" dllName="""" height="""" width="""" left="""" top="""" swfHeight="""" swfWidth="""" outPutType="""" />" & vbCrLf & _
                    "</" & CONST_INTERACTIVITY_ROOT & ">" & vbCrLf)
            End If
            ' Both modes point _Path at the new file; _FolderPath is not changed here.
            _Path = strNewPath
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".CreateDirectoryStructre")
            Return False
        End Try
    End Function
#End Region

#Region " Delete "
    ''' <summary>
    ''' Deletes the interactivity's folder with everything in it.
    ''' </summary>
    Public Function Delete() As Boolean
        Try
            ' A folder that is already gone counts as success, because the result is only whether
            ' the folder still exists afterwards.
            If Directory.Exists(_FolderPath) Then
                DeleteReadOnlyFiles(_FolderPath)
            End If
            Return Not Directory.Exists(_FolderPath)
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".Delete")
            Return False
        End Try
    End Function
#End Region

#Region " Preview "
    ''' <summary>
    ''' Writes the preview page and its script into &lt;folder&gt;\Preview; the page loads the movie and
    ''' its files from ..\Activities, ..\Pics, ..\Waves and ..\Video. An HTML5 interactivity gets its
    ''' HTML5 files as well. PreviewedOutput holds the page, or Nothing when writing fails.
    ''' </summary>
    Public Function Preview() As Boolean
        Dim strPreviewFolder As String
        Try
            ' GetHTMLCode reads this flag to size the movie by the view size; the Finally block
            ' clears it on every path.
            _IsPreview = True
            If _isHTML5Enabled Then
                ' HTML5 files go into <folder>\HTML5; CopyHtml5Files copies nothing if that folder
                ' already exists.
                CopyHtml5Files(_FolderPath)
            End If
            strPreviewFolder = _FolderPath & "\Preview"
            Directory.CreateDirectory(strPreviewFolder)
            ' The script and the page share the interactivity name, and the page's script tag
            ' names the .js file without a folder, so both files must stay in the same folder.
            File.WriteAllText(strPreviewFolder & "\" & _InteractivityName & ".js", GetJSFileCode("", "Preview", _OutPutType))
            ' For preview, GetHTMLCode returns only the body and the object tags, so the head with
            ' the script tag and the title is written here. The compliance flag read from the
            ' activity file decides whether wmode transparent is added.
            File.WriteAllText(strPreviewFolder & "\" & _InteractivityName & ".html", _
                "<HTML><HEAD><script Language=""Javascript"" src=""" & _InteractivityName & ".js""></script>" & vbCrLf & _
                "<TITLE>" & AppendMsgIfResaleVerExists() & "</TITLE></HEAD>" & vbCrLf & _
                GetHTMLCode("", "Preview", GlobalVars.InteractionManager.GetComplianceFlag(_FolderPath & "\Activities\" & _DLLName)))
            _PreviewOutput = strPreviewFolder & "\" & _InteractivityName & ".html"
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".Preview")
            _PreviewOutput = Nothing
            Return False
        Finally
            _IsPreview = False
        End Try
    End Function
#End Region

#Region " Publish "
    ''' <summary>
    ''' Publishes into &lt;folder&gt;\Publish&lt;PublishFolderName&gt; with the options set on this object. SFO
    ''' makes one swf (SFOPublish); otherwise the movie and its files go into the publish folder,
    ''' or into its AssetFolderName subfolder when IsMediaAssetsInPublishFolder is False, with the
    ''' page and its script beside them. SCORM and AICC add their schema, course and script files.
    ''' PublishedOutput holds the page (the swf for SFO), or Nothing when publishing fails.
    ''' </summary>
    Public Function Publish() As Boolean
        Dim strPublishPath As String
        Dim strAssetsPath As String
        Dim lassetsPath As String
        Dim blnCompliance As Boolean
        Dim blnTracking As Boolean
        Try
            _IsPreview = False
            ' Example: _FolderPath D:\Work\Quiz1 with PublishFolderName _web gives
            ' D:\Work\Quiz1\Publish_web.
            strPublishPath = _FolderPath & "\Publish" & PublishFolderName
            blnCompliance = GlobalVars.InteractionManager.GetComplianceFlag(_FolderPath & "\Activities\" & _DLLName)
            ' Any of the five tracking options makes the SFO branch write a page and a script too.
            ' JavaScript and shared-object tracking count here even though they add no SCORM or
            ' AICC files below.
            blnTracking = _IsToPublishWithSCORM1_2 Or _IsToPublishWithSCORM2004 Or _IsToPublishWithAICC Or _IsTrackInJavaScript Or _IsTrackInSharedObject

            If _IsToPublishWithSFO Then
                ' SFOPublish empties the folder and sets PublishedOutput to the swf.
                SFOPublish()
                ' SFOPublish signals failure by leaving _PublishedOutput as Nothing, and that is
                ' what is checked here.
                If _PublishedOutput Is Nothing Then
                    Return False
                End If
                If blnTracking Then
                    ' The script is the SFO form from GetJSFileCode, which has no PassVar
                    ' function, followed by the PassVar function from GetJSFileCodeForTracking,
                    ' which only sets OutPutType. The page loads <name>.swf from beside itself.
                    File.WriteAllText(strPublishPath & "\" & _InteractivityName & ".js", GetJSFileCode("", "", _OutPutType) & GetJSFileCodeForTracking())
                    File.WriteAllText(strPublishPath & "\" & _InteractivityName & ".html", GetHTMLCodeForSFOAndSCORM("", "", blnCompliance))
                End If
            Else
                ' The folder is removed first so that no files from an earlier publish remain. The
                ' non-overwriting copies in the SCORM and AICC helpers depend on this empty
                ' folder.
                If Directory.Exists(strPublishPath) Then
                    Directory.Delete(strPublishPath, True)
                End If
                ' Example: AssetFolderName "media" with IsMediaAssetsInPublishFolder False gives
                ' lassetsPath "media/" for the page and script, and strAssetsPath <publish>\media
                ' for the files. A blank name, or the flag set to True, puts everything beside the
                ' page.
                If _IsMediaAssetsInPublishFolder Or StrComp(Trim(_AssetFolderName), "", CompareMethod.Text) = 0 Then
                    lassetsPath = ""
                    strAssetsPath = strPublishPath
                Else
                    lassetsPath = _AssetFolderName & "/"
                    strAssetsPath = strPublishPath & "\" & _AssetFolderName
                End If
                Directory.CreateDirectory(strAssetsPath)
                ' The movie, its activity file (the .xml beside it for xml output) and the media
                File.Copy(_FolderPath & "\Activities\" & _SWFName, strAssetsPath & "\" & _SWFName, True)
                If StrComp(_OutPutType, "xml", CompareMethod.Text) = 0 Then
                    File.Copy(_FolderPath & "\Activities\" & _InteractivityName & ".xml", strAssetsPath & "\" & _InteractivityName & ".xml", True)
                Else
                    File.Copy(_FolderPath & "\Activities\" & _DLLName, strAssetsPath & "\" & _DLLName, True)
                End If
                ' Pics, Waves and Video are flattened into one folder. A later file with the same
                ' name overwrites an earlier one, so a Video file replaces a Pics file of the same
                ' name.
                For Each strMediaFolder As String In New String() {"\Pics", "\Waves", "\Video"}
                    If Directory.Exists(_FolderPath & strMediaFolder) Then
                        For Each strFile As String In Directory.GetFiles(_FolderPath & strMediaFolder)
                            File.Copy(strFile, strAssetsPath & "\" & ParseFileName(strFile), True)
                        Next
                    End If
                Next
                File.WriteAllText(strPublishPath & "\" & _InteractivityName & ".js", GetJSFileCode(lassetsPath, "", _OutPutType))
                File.WriteAllText(strPublishPath & "\" & _InteractivityName & ".html", GetHTMLCode(lassetsPath, "", blnCompliance))
            End If

            ' SCORM gets its schema and script files; AICC gets its course files, template pages
            ' and script. All of them go into the publish folder itself, not into the asset
            ' subfolder.
            If _IsToPublishWithSCORM1_2 Or _IsToPublishWithSCORM2004 Then
                CopyScoFilesToPublish(strPublishPath)
                CopyScoAiccJSFilesToPublish(strPublishPath)
            ElseIf _IsToPublishWithAICC Then
                CreateAICCFiles(strPublishPath)
                CopyAICCFilesToPublish(strPublishPath)
                CopyScoAiccJSFilesToPublish(strPublishPath)
            End If
            ' For SFO, the output stays the swf path that SFOPublish stored.
            If Not _IsToPublishWithSFO Then
                _PublishedOutput = strPublishPath & "\" & _InteractivityName & ".html"
            End If
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".Publish")
            _PublishedOutput = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the published files to SendToPath, the asset subfolder's files into the same
    ''' subfolder there. Files that already exist there are not copied: their paths come back for
    ''' the overwrite check (FileCheckForOverWrite), those of the asset subfolder marked with a
    ''' trailing "\A\", and CopyFiles then copies the ones chosen. Nothing when none exists.
    ''' </summary>
    Public Function SendTo() As ArrayList
        Dim alstExisting As New ArrayList
        Dim strPublishPath As String
        Try
            strPublishPath = _FolderPath & "\Publish" & PublishFolderName
            ' The destination is created if needed. Files already present there are never
            ' overwritten here; they are only listed.
            Directory.CreateDirectory(_SendToPath)
            For Each strFile As String In Directory.GetFiles(strPublishPath)
                ' Example: the publish folder holds Quiz1.html and Quiz1.js, and the destination
                ' already has Quiz1.html. Quiz1.js is copied, and <SendToPath>\Quiz1.html is
                ' returned in the list.
                If File.Exists(_SendToPath & "\" & ParseFileName(strFile)) Then
                    alstExisting.Add(_SendToPath & "\" & ParseFileName(strFile))
                Else
                    File.Copy(strFile, _SendToPath & "\" & ParseFileName(strFile))
                End If
            Next
            ' The asset subfolder is handled only when a name is set and the publish folder
            ' actually contains that subfolder. With IsMediaAssetsInPublishFolder True, Publish
            ' made no such folder, so this part is skipped.
            If StrComp(Trim(_AssetFolderName), "", CompareMethod.Text) <> 0 AndAlso Directory.Exists(strPublishPath & "\" & _AssetFolderName) Then
                Directory.CreateDirectory(_SendToPath & "\" & _AssetFolderName)
                For Each strFile As String In Directory.GetFiles(strPublishPath & "\" & _AssetFolderName)
                    If File.Exists(_SendToPath & "\" & _AssetFolderName & "\" & ParseFileName(strFile)) Then
                        ' The \A\ suffix tells CopyFiles to take the source from the asset
                        ' subfolder. For pic.png the entry reads <SendToPath>\media\pic.png\A\.
                        alstExisting.Add(_SendToPath & "\" & _AssetFolderName & "\" & ParseFileName(strFile) & "\A\")
                    Else
                        File.Copy(strFile, _SendToPath & "\" & _AssetFolderName & "\" & ParseFileName(strFile))
                    End If
                Next
            End If
            ' Nothing means there was no conflict, or that an exception stopped the copying
            ' partway, with the files copied up to that point left in place.
            If alstExisting.Count = 0 Then
                Return Nothing
            End If
            Return alstExisting
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".SendTo")
            Return Nothing
        End Try
    End Function
#End Region

#Region "Get OutPutTyoe"
    ''' <summary>
    ''' Creates the shared interaction manager on first use, then has it read the output type from
    ''' &lt;folder&gt;\Activities\&lt;dll&gt;. Returns False, with the error logged, when the read
    ''' fails.
    ''' </summary>
    Public Function GetOutputType() As Boolean
        Try
            If GlobalVars.InteractionManager Is Nothing Then
                GlobalVars.InteractionManager = New REngineInteractionManager.InteractionManager(GetSingletonINIObject)
            End If

            _OutPutType = CStr(GlobalVars.InteractionManager.GetOutputType(Me.InteractivityFolderPath & "\Activities\" & Me.InteractivityDLL))
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".GetOutputType")
            Return False
        Finally
        End Try
    End Function
#End Region

#Region " Get Details of the Interactivity from XML "

    Public Function GetDetails() As Boolean
        ' Member  :   GetDetails
        ' Purpose :   Loads the Details of the project
        Dim objDOM As System.Xml.XmlDocument
        Dim xmlRoot As System.Xml.XmlNode
        Try
            objDOM = New System.Xml.XmlDocument
            objDOM.XmlResolver = Nothing
            objDOM.Load(_Path)
            ' The Interactivity element is read only when it has a first child. Otherwise the
            ' result is False, but the compliance flags and pack details below are still read,
            ' using whatever the fields already hold.
            xmlRoot = objDOM.DocumentElement.SelectSingleNode("//Interactivity")
            If xmlRoot IsNot Nothing Then
                If xmlRoot.ChildNodes(0) IsNot Nothing Then
                    ' Each missing attribute gives an empty or zero default instead of an error.
                    If IsNothing(xmlRoot.Attributes("name")) = False Then
                        _InteractivityName = xmlRoot.Attributes("name").Value
                    Else
                        _InteractivityName = ""
                    End If

                    '  set this here as this function converts the paths if new interactivity is loaded and no conversion if loaded from project
                    ' PS: No need to check weather need to sent to XP flag is set as this is getting generated only when we create a new interactivity

                    If IsNothing(xmlRoot.Attributes("importexportflag")) = False Then
                        ' TryParse accepts True or False in any case; any other text leaves the
                        ' flag False.
                        Boolean.TryParse(xmlRoot.Attributes("importexportflag").Value, _xmlImportExportEnabled)
                    Else
                        _xmlImportExportEnabled = False
                    End If

                    ' The folder comes from the shared GlobalVars.InteractivityInst path, not from
                    ' _Path. The last backslash segment is replaced away and the trailing
                    ' backslash removed, so D:\Work\Quiz1\Quiz1.int gives D:\Work\Quiz1.
                    Dim arrpath() As String = (GlobalVars.InteractivityInst.InteractivityPath.Split("\"c))
                    Dim temppath As String = GlobalVars.InteractivityInst.InteractivityPath.Replace(arrpath(arrpath.Length - 1), "")
                    temppath = temppath.Remove(temppath.Length - 1, 1)
                    _FolderPath = temppath
                    If IsNothing(xmlRoot.Attributes("date")) = False Then
                        _Date = xmlRoot.Attributes("date").Value
                    Else
                        _Date = ""
                    End If
                    If IsNothing(xmlRoot.ChildNodes(0).Attributes("swfName")) = False Then
                        _SWFName = xmlRoot.ChildNodes(0).Attributes("swfName").Value
                    Else
                        _SWFName = ""
                    End If
                    If IsNothing(xmlRoot.ChildNodes(0).Attributes("dllName")) = False Then
                        _DLLName = xmlRoot.ChildNodes(0).Attributes("dllName").Value

                        ' The stored activity file name is passed, with the interactivity file's
                        ' folder and path, to GetIDXWithCompatibleExtension, and its result
                        ' replaces the stored name.
                        Dim m_strInstallFolder As String = _Path.Substring(0, _Path.LastIndexOf("\"))
                        _DLLName = GetIDXWithCompatibleExtension(m_strInstallFolder, _DLLName, _Path)
                    Else
                        _DLLName = ""
                    End If
                    ' For each size and position value, an empty attribute and a missing one both
                    ' give 0. A value that is not numeric makes CInt throw; the load then ends
                    ' with the error logged and the result False.
                    If IsNothing(xmlRoot.ChildNodes(0).Attributes("height")) = False Then
                        If StrComp(xmlRoot.ChildNodes(0).Attributes("height").Value, "", CompareMethod.Text) <> 0 Then
                            _Height = CInt(xmlRoot.ChildNodes(0).Attributes("height").Value)
                        Else
                            _Height = 0
                        End If
                    Else
                        _Height = 0
                    End If
                    If IsNothing(xmlRoot.ChildNodes(0).Attributes("width")) = False Then
                        If StrComp(xmlRoot.ChildNodes(0).Attributes("width").Value, "", CompareMethod.Text) <> 0 Then
                            _Width = CInt(xmlRoot.ChildNodes(0).Attributes("width").Value)
                        Else
                            _Width = 0
                        End If
                    Else
                        _Width = 0
                    End If

                    'Default view supports only SCO flash in 2.1
                    If IsNothing(xmlRoot.ChildNodes(0).Attributes("left")) = False Then
                        If StrComp(xmlRoot.ChildNodes(0).Attributes("left").Value, "", CompareMethod.Text) <> 0 Then
                            _Left = CInt(xmlRoot.ChildNodes(0).Attributes("left").Value)
                        Else
                            _Left = 0
                        End If
                    Else
                        _Left = 0
                    End If

                    If IsNothing(xmlRoot.ChildNodes(0).Attributes("top")) = False Then
                        If StrComp(xmlRoot.ChildNodes(0).Attributes("top").Value, "", CompareMethod.Text) <> 0 Then
                            _Top = CInt(xmlRoot.ChildNodes(0).Attributes("top").Value)
                        Else
                            _Top = 0
                        End If
                    Else
                        _Top = 0
                    End If
                    ' Unlike the view size, a missing swfHeight or swfWidth falls back to 500 or
                    ' 780, while an empty one still gives 0.
                    If IsNothing(xmlRoot.ChildNodes(0).Attributes("swfHeight")) = False Then
                        If StrComp(xmlRoot.ChildNodes(0).Attributes("swfHeight").Value, "", CompareMethod.Text) <> 0 Then
                            _swfHeight = CInt(xmlRoot.ChildNodes(0).Attributes("swfHeight").Value)
                        Else
                            _swfHeight = 0
                        End If
                    Else
                        _swfHeight = 500
                    End If

                    If IsNothing(xmlRoot.ChildNodes(0).Attributes("swfWidth")) = False Then
                        If StrComp(xmlRoot.ChildNodes(0).Attributes("swfWidth").Value, "", CompareMethod.Text) <> 0 Then
                            _swfWidth = CInt(xmlRoot.ChildNodes(0).Attributes("swfWidth").Value)
                        Else
                            _swfWidth = 0
                        End If
                    Else
                        _swfWidth = 780
                    End If

                    ' The output type comes from the activity file, and the shared-object name
                    ' from <name>.xml in Activities, both read through the interaction manager.
                    _OutPutType = CStr(GlobalVars.InteractionManager.GetOutputType(Me.InteractivityFolderPath & "\Activities\" & Me.InteractivityDLL))

                    'to support the tracking options
                    Dim fileName As String = (_FolderPath + "\Activities\" & _InteractivityName & ".xml")
                    SharedObjectName = CStr(GlobalVars.InteractionManager.GetSharedObjectName(fileName))
                    GetDetails = True

                Else
                    GetDetails = False
                End If
            Else
                GetDetails = False
            End If

            'Reads the options - SFO,SCO or Preview for the interactivity
            GetSFOSCOCompliantOptions()
            GetHTML5ComplianceFlag()

            ' The pack name and version are stored on GlobalVars.InteractivityInst rather than on
            ' Me.
            If GlobalVars.InteractionManager Is Nothing Then
                GlobalVars.InteractionManager = New REngineInteractionManager.InteractionManager(GetSingletonINIObject)
            End If
            GlobalVars.InteractivityInst.PackName = GlobalVars.InteractionManager.GetPackName(Me.InteractivityFolderPath & "\Activities\" & Me.InteractivityDLL)
            GlobalVars.InteractivityInst.InteractivityVersion = GlobalVars.InteractionManager.GetPackVersion(Me.InteractivityFolderPath & "\Activities\" & Me.InteractivityDLL)
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".GetDetails")
        Finally
            objDOM = Nothing
            xmlRoot = Nothing
        End Try
    End Function
#End Region


#Region "Save "
    ''' <summary>
    ''' Writes the current fields back into the Interactivity element and its first child, stamping
    ''' today's date and the running version. Unlike WriteINTFile, it does not write outPutType, and
    ''' it uses the first child rather than the Settings element. Every attribute must already
    ''' exist, as it does in the blank layout; a missing one throws, and Save then returns False.
    ''' </summary>
    Public Function Save() As Boolean
        Dim objDOM As System.Xml.XmlDocument
        Dim xmlRoot As System.Xml.XmlNode
        Try
            objDOM = New System.Xml.XmlDocument
            objDOM.XmlResolver = Nothing
            objDOM.Load(_Path)
            xmlRoot = objDOM.DocumentElement.SelectSingleNode("//Interactivity")
            If xmlRoot IsNot Nothing Then
                If xmlRoot.ChildNodes(0) IsNot Nothing Then

                    xmlRoot.Attributes("name").Value = _InteractivityName
                    xmlRoot.Attributes("path").Value = _FolderPath
                    xmlRoot.Attributes("date").Value = System.DateTime.Today.ToShortDateString
                    xmlRoot.Attributes("version").Value = ApplicationControllerInst.EvrestVersion

                    xmlRoot.Attributes("eVersion").Value = Utils.eVersion
                    xmlRoot.ChildNodes(0).Attributes("swfName").Value = _SWFName
                    xmlRoot.ChildNodes(0).Attributes("dllName").Value = _DLLName
                    xmlRoot.ChildNodes(0).Attributes("height").Value = CStr(_Height)
                    xmlRoot.ChildNodes(0).Attributes("width").Value = CStr(_Width)
                    xmlRoot.ChildNodes(0).Attributes("left").Value = CStr(_Left)
                    'Default view supports only SCO flash in 2.1
                    xmlRoot.ChildNodes(0).Attributes("top").Value = CStr(_Top)
                    xmlRoot.ChildNodes(0).Attributes("swfHeight").Value = CStr(_swfHeight) 'Setting the initial window size of the flash
                    xmlRoot.ChildNodes(0).Attributes("swfWidth").Value = CStr(_swfWidth) 'Setting the initial window size of the flash

                    ' The status is set before the file is written, so it reads 1 even if
                    ' objDOM.Save then throws.
                    _ObjectStatus = 1
                    objDOM.Save(_Path)

                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            LogException(ex, CLASSNAME & ".Save")
            Return False
        Finally
            objDOM = Nothing
            xmlRoot = Nothing
        End Try
    End Function
#End Region

#Region "SavePath"
    ''' <summary>
    ''' Rewrites only the path attribute with _FolderPath and leaves every other attribute as it
    ''' was. Returns True after saving, and False when the element or its first child is missing or
    ''' on any exception.
    ''' </summary>
    Public Function SavePath()
        Dim objDOM As XmlDocument
        Dim xmlRoot As XmlNode
        Try
            objDOM = New XmlDocument
            objDOM.XmlResolver = Nothing
            objDOM.Load(_Path)
            xmlRoot = objDOM.DocumentElement.SelectSingleNode("//Interactivity")
            If xmlRoot IsNot Nothing Then
                If xmlRoot.ChildNodes(0) IsNot Nothing Then
                    xmlRoot.Attributes("path").Value = _FolderPath
                    objDOM.Save(_Path)
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        Catch ex As Exception
            LogException(ex, CLASSNAME & ".SavePath")
            Return False
        Finally
            objDOM = Nothing
            xmlRoot = Nothing
        End Try
    End Function
#End Region

#Region " SaveAs "
    ''' <summary>
    ''' Copies the interactivity into folderPath under that folder's name. CreateDirectoryStructre
    ''' makes the folders, the renamed Activities files and the new interactivity file. The media
    ''' loops then copy from the old folder, and only after that does _FolderPath move to
    ''' folderPath, before WriteINTFile records the new name, folder, date and version.
    ''' </summary>
    Public Function SaveAs(ByVal folderPath As String)
        ' Member    :   SaveAs
        ' Purpose   :   Creates a new instance of the project

        Dim i As Integer
        Try
            ' When it returns True it has already pointed _Path at the new file, which
            ' WriteINTFile writes at the end.
            CreateDirectoryStructre(folderPath, "SaveAs")

            ' _FolderPath still holds the old folder here, which is what makes these loops read
            ' from the source. Moving the assignment below above these loops would make them read
            ' from the new folder instead.
            Dim arrFiles() As String = System.IO.Directory.GetFiles(_FolderPath & "\Pics\")
            For i = 0 To arrFiles.Length - 1
                If System.IO.File.Exists(arrFiles(i)) Then
                    'you must make sure that the file location does not already exist.
                    System.IO.File.Copy(arrFiles(i), folderPath & "\Pics\" & ParseFileName(arrFiles(i)))
                End If
            Next

            arrFiles = System.IO.Directory.GetFiles(_FolderPath & "\Waves\")
            For i = 0 To arrFiles.Length - 1
                If System.IO.File.Exists(arrFiles(i)) Then
                    'you must make sure that the file location does not already exist.
                    System.IO.File.Copy(arrFiles(i), folderPath & "\Waves\" & ParseFileName(arrFiles(i)))
                End If
            Next

            arrFiles = System.IO.Directory.GetFiles(_FolderPath & "\Video\")
            For i = 0 To arrFiles.Length - 1
                If System.IO.File.Exists(arrFiles(i)) Then
                    'you must make sure that the file location does not already exist.
                    System.IO.File.Copy(arrFiles(i), folderPath & "\Video\" & ParseFileName(arrFiles(i)))
                End If
            Next

            ' From here on, every path the object builds refers to the copy.
            _FolderPath = folderPath
            _Date = System.DateTime.Today.ToShortDateString
            _Version = ApplicationControllerInst.EvrestVersion
            _ObjectStatus = 1
            If Me.WriteINTFile = False Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            LogException(ex, CLASSNAME & ".SaveAs")
            Return False
        Finally
        End Try

    End Function
#End Region

#Region " PublishSFO "
    ''' <summary>
    ''' Builds one swf through the SFO manager. It empties the publish folder, gives the manager the
    ''' activity file, the media folders, the movie, the output path and the media lists from the
    ''' interaction manager, and copies the videos beside the swf. Success means the swf exists
    ''' afterwards. Failure leaves PublishedOutput as Nothing, shows a message box and returns
    ''' False.
    ''' </summary>
    Public Function SFOPublish() As Boolean
        ' Member  :   SFOPublish
        ' Purpose :   Publishes the project as a SFO app and generates the required files(.swf,.jsfl) at specified location.

        Try
            Dim SFOManager As New SFOPublisher.SFOUtility.SFOManager()

            ' The publish folder is rebuilt from empty; Publish then writes its page and script
            ' into it for tracking.
            If Directory.Exists(_FolderPath & "\Publish" & PublishFolderName) = True Then
                Directory.Delete(_FolderPath & "\Publish" & PublishFolderName, True)
            End If
            'Creating the SFO folder
            Dim subfolderinfo As DirectoryInfo = Directory.CreateDirectory(_FolderPath & "\Publish" & PublishFolderName)

            Dim strIDXPath As String
            ' For xml output the manager gets the .xml twin of the activity file, cut at the last
            ' dot of the whole path: D:\Work\Quiz1\Activities\Quiz1.dll becomes
            ' D:\Work\Quiz1\Activities\Quiz1.xml.
            If StrComp(OutPutType.ToUpper, "XML", CompareMethod.Text) = 0 Then
                strIDXPath = _FolderPath & "\Activities\" & _DLLName
                Dim pos As Integer = strIDXPath.LastIndexOf(".")
                strIDXPath = strIDXPath.Substring(0, pos)
                strIDXPath = strIDXPath & ".xml"

            Else
                strIDXPath = _FolderPath & "\Activities\" & _DLLName
            End If

            ''''Setting the required param to SFOManager
            strIDXPath = ConvertUTF8ToASCII(strIDXPath)
            SFOManager.IDXPath = strIDXPath
            SFOManager.PicsPath = _FolderPath & "\Pics\"
            SFOManager.WavesPath = _FolderPath & "\Waves\"
            SFOManager.VideoPath = _FolderPath & "\Video\"
            SFOManager.FlashPath = _FolderPath & "\Activities\" & _SWFName


            ' The swf is named after the interactivity; GetHTMLCodeForSFOAndSCORM writes the same
            ' <name>.swf into the page.
            SFOManager.PublishPath = _FolderPath & "\Publish" & PublishFolderName & "\" & _InteractivityName & ".swf"

            If GlobalVars.InteractionManager Is Nothing Then
                GlobalVars.InteractionManager = New REngineInteractionManager.InteractionManager(GetSingletonINIObject)
            End If
            ' This call fills the manager's image, sound and video collections for the activity
            ' file, so those collections are read only after it.
            GlobalVars.InteractionManager.PopulateCollectionObjectsForSFO(_FolderPath & "\Activities\" & _DLLName)


            SFOManager.ImagesCollection = GlobalVars.InteractionManager.ImagesCollection
            SFOManager.SoundsCollection = GlobalVars.InteractionManager.SoundsCollection
            SFOManager.VideosCollection = GlobalVars.InteractionManager.VideosCollection
            Dim de As DictionaryEntry
            ' Each video is copied beside the swf, overwriting any copy already there. A failed
            ' copy is ignored, so one missing video does not stop the build.
            For Each de In SFOManager.VideosCollection
                'Copying Videos to Publish folder
                Try
                    File.Copy(SFOManager.VideoPath & de.Value, _FolderPath & "\Publish" & PublishFolderName & "\" & de.Value, True)

                Catch ex As Exception
                End Try
            Next

            SFOManager.Publish(INIManager.ApplicationName)
            ' The manager's result is judged only by whether the swf file appeared.
            If File.Exists(SFOManager.PublishPath) = True Then
                _PublishedOutput = SFOManager.PublishPath
                SFOPublish = True
            Else
                _PublishedOutput = Nothing
                MsgBox(GetString("SFOError"), MsgBoxStyle.Critical, INIManager.ApplicationName)
            End If

            ' Only the xml copy goes; for other output types strIDXPath is the activity file itself.
            If StrComp(OutPutType.ToUpper, "XML", CompareMethod.Text) = 0 AndAlso File.Exists(strIDXPath) = True Then
                File.Delete(strIDXPath)
            End If

            SFOManager = Nothing 'PS:Release the manager process
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".SFOPublish")
            _PublishedOutput = Nothing
            SFOPublish = False
            MsgBox(GetString("SFOError"), MsgBoxStyle.Critical, INIManager.ApplicationName)
        End Try
    End Function
#End Region

#Region "Collecting Images and Sounds"

    ''' <summary>
    ''' Reads an activity XML file and appends DictionaryEntry items (key, file value) to the three
    ''' lists the caller passes in, which must already exist. Images come from Parameter and
    ''' Attribute nodes of type Image or SnapControl named Background Image or Back-Side Image;
    ''' every Sound and Video node is taken. Returns True, or False with the error logged when
    ''' loading fails or a node lacks a name or value.
    ''' </summary>
    Public Function CollectImagesAndSound(ByVal strIDXPath As String, ByRef ObjCollIDXImages As ArrayList, ByRef ObjCollIDXSounds As ArrayList, ByRef ObjCollIDXVideos As ArrayList) As Boolean
        Try
            Dim domIdx As XmlDocument
            ' generate and swf using IDX
            domIdx = New XmlDocument
            If domIdx IsNot Nothing Then
                Dim nodeList As XmlNodeList
                Dim xmlValue As String
                Dim strName As String
                Dim counter As Object
                Dim node As XmlNode
                Dim DictionaryItem As DictionaryEntry
                ' loads the idx file 
                domIdx.XmlResolver = Nothing
                domIdx.Load(strIDXPath)
                'For collecting the images
                nodeList = domIdx.SelectNodes("//Parameter[@type='Image']")
                counter = 1
                For Each node In nodeList
                    xmlValue = node.Attributes.GetNamedItem("value").Value
                    If xmlValue <> "" Then
                        ' The value is cut at its first asterisk, so bg.jpg*100*50 becomes bg.jpg;
                        ' a value without an asterisk is kept whole.
                        If xmlValue.IndexOf("*") <> -1 Then
                            xmlValue = xmlValue.Substring(0, xmlValue.IndexOf("*"))
                        End If
                    End If
                    strName = node.Attributes.GetNamedItem("name").Value
                    ' Background Image keeps its plain name as the key. Each Back-Side Image gets
                    ' a running number, so the first two become Back-Side Image1 and Back-Side
                    ' Image2. Other image names are skipped.
                    If strName = "Background Image" Then
                        DictionaryItem = New DictionaryEntry(strName, xmlValue)
                        ObjCollIDXImages.Add(DictionaryItem)
                    ElseIf strName = "Back-Side Image" Then
                        DictionaryItem = New DictionaryEntry(strName & Convert.ToString(counter), xmlValue)
                        ObjCollIDXImages.Add(DictionaryItem)
                        counter += 1
                    End If
                Next
                nodeList = Nothing
                ' The counter is not reset here, so Attribute back-side images continue the
                ' numbering of the Parameter ones: after two Parameter entries, the next key is
                ' Back-Side Image3.
                nodeList = domIdx.SelectNodes("//Attribute[@type='Image']")
                'For Collecting the Attribute type Images
                For Each node In nodeList
                    xmlValue = node.Attributes.GetNamedItem("value").Value
                    If xmlValue <> "" Then
                        If xmlValue.IndexOf("*") <> -1 Then
                            xmlValue = xmlValue.Substring(0, xmlValue.IndexOf("*"))
                        End If
                    End If
                    strName = node.Attributes.GetNamedItem("name").Value
                    If strName = "Background Image" Then
                        DictionaryItem = New DictionaryEntry(strName, xmlValue)
                        ObjCollIDXImages.Add(DictionaryItem)
                    ElseIf strName = "Back-Side Image" Then
                        DictionaryItem = New DictionaryEntry(strName & Convert.ToString(counter), xmlValue)
                        ObjCollIDXImages.Add(DictionaryItem)
                        counter += 1
                    End If
                Next

                nodeList = domIdx.SelectNodes("//Parameter[@type='SnapControl']")
                ' SnapControl numbering restarts at 1, so its keys can repeat keys from the Image
                ' group; the ArrayList keeps both entries.
                counter = 1
                For Each node In nodeList
                    xmlValue = node.Attributes.GetNamedItem("value").Value
                    If xmlValue <> "" Then
                        If xmlValue.IndexOf("*") <> -1 Then
                            xmlValue = xmlValue.Substring(0, xmlValue.IndexOf("*"))
                        End If
                    End If
                    strName = node.Attributes.GetNamedItem("name").Value
                    If strName = "Background Image" Then
                        DictionaryItem = New DictionaryEntry(strName, xmlValue)
                        ObjCollIDXImages.Add(DictionaryItem)
                    ElseIf strName = "Back-Side Image" Then
                        DictionaryItem = New DictionaryEntry(strName & Convert.ToString(counter), xmlValue)
                        ObjCollIDXImages.Add(DictionaryItem)
                        counter += 1
                    End If
                Next

                nodeList = Nothing
                nodeList = domIdx.SelectNodes("//Attribute[@type='SnapControl']")
                For Each node In nodeList
                    xmlValue = node.Attributes.GetNamedItem("value").Value
                    If xmlValue <> "" Then
                        If xmlValue.IndexOf("*") <> -1 Then
                            xmlValue = xmlValue.Substring(0, xmlValue.IndexOf("*"))
                        End If
                    End If
                    strName = node.Attributes.GetNamedItem("name").Value
                    If strName = "Background Image" Then
                        DictionaryItem = New DictionaryEntry(strName, xmlValue)
                        ObjCollIDXImages.Add(DictionaryItem)
                    ElseIf strName = "Back-Side Image" Then
                        DictionaryItem = New DictionaryEntry(strName & Convert.ToString(counter), xmlValue)
                        ObjCollIDXImages.Add(DictionaryItem)
                        counter += 1
                    End If
                Next

                ' Sounds number every node whatever its name, with one counter shared by Parameter
                ' and Attribute nodes: a Parameter named Click and an Attribute named Click give
                ' Click1 and Click2. Sound and video values are not cut at an asterisk.
                counter = 1
                'For Collecting the Parameter type Sounds
                nodeList = Nothing
                nodeList = domIdx.SelectNodes("//Parameter[@type='Sound']")
                For Each node In nodeList
                    xmlValue = node.Attributes.GetNamedItem("value").Value
                    strName = node.Attributes.GetNamedItem("name").Value
                    DictionaryItem = New DictionaryEntry(strName & Convert.ToString(counter), xmlValue)
                    ObjCollIDXSounds.Add(DictionaryItem)
                    counter += 1
                Next
                'For Collecting the Attribute type Sounds
                nodeList = Nothing
                nodeList = domIdx.SelectNodes("//Attribute[@type='Sound']")
                For Each node In nodeList
                    xmlValue = node.Attributes.GetNamedItem("value").Value
                    strName = node.Attributes.GetNamedItem("name").Value
                    DictionaryItem = New DictionaryEntry(strName & Convert.ToString(counter), xmlValue)
                    ObjCollIDXSounds.Add(DictionaryItem)
                    counter += 1
                Next

                'For Collecting the Parameter type Video
                counter = 1
                ' Videos follow the same scheme, with their own counter starting at 1.
                nodeList = Nothing
                nodeList = domIdx.SelectNodes("//Parameter[@type='Video']")
                For Each node In nodeList
                    xmlValue = node.Attributes.GetNamedItem("value").Value
                    strName = node.Attributes.GetNamedItem("name").Value
                    DictionaryItem = New DictionaryEntry(strName & Convert.ToString(counter), xmlValue)

                    ObjCollIDXVideos.Add(DictionaryItem)
                    counter += 1
                Next
                'For Collecting the Attribute type Video
                nodeList = Nothing
                nodeList = domIdx.SelectNodes("//Attribute[@type ='Video']")
                For Each node In nodeList
                    xmlValue = node.Attributes.GetNamedItem("value").Value
                    strName = node.Attributes.GetNamedItem("name").Value
                    DictionaryItem = New DictionaryEntry(strName & Convert.ToString(counter), xmlValue)

                    ObjCollIDXVideos.Add(DictionaryItem)
                    counter += 1
                Next

            End If
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".CollectImagesAndSound")
        End Try
    End Function

#End Region
    'Reads the options - SFO,SCO or Preview for the interactivity
    Public Sub GetSFOSCOCompliantOptions()
        Try
            ' Both flags are read from <folder>\Activities\<dll>, so _FolderPath and _DLLName must
            ' be loaded first. If the read throws, the flags keep their previous values.
            If GlobalVars.InteractionManager Is Nothing Then
                GlobalVars.InteractionManager = New REngineInteractionManager.InteractionManager(GetSingletonINIObject)
            End If
            _isSFOCompliant = GlobalVars.InteractionManager.GetSFOFlag(Me._FolderPath & "\Activities\" & Me._DLLName)
            _isSCOCompliant = GlobalVars.InteractionManager.GetSCOFlag(Me._FolderPath & "\Activities\" & Me._DLLName)
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".GetFOSCOCompliantOptions")
        End Try
    End Sub


    'Reads the Options html5 populating
    Public Sub GetHTML5ComplianceFlag()
        Try
            ' The manager is created on first use, as above. If the read throws, the flag keeps
            ' its previous value.
            If GlobalVars.InteractionManager Is Nothing Then
                GlobalVars.InteractionManager = New REngineInteractionManager.InteractionManager(GetSingletonINIObject)
            End If
            _isHTML5Enabled = GlobalVars.InteractionManager.GetHTML5Flag(Me._FolderPath & "\Activities\" & Me._DLLName)
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".GetHTML5ComplianceFlag")
        End Try
    End Sub

    'Write the details of the interactivity onto the INT file
    Private Function WriteINTFile() As Boolean
        Dim objDOM As System.Xml.XmlDocument
        Dim xmlRoot As System.Xml.XmlNode
        Dim xmlRootSettings As System.Xml.XmlNode
        ' Loads the file at _Path and sets the root attributes from the fields: date and version
        ' as stored, unlike Save, which stamps today's date. It then sets the Settings element's
        ' attributes, including outPutType, and saves. Returns False without saving when either
        ' element is missing.
        Try
            objDOM = New System.Xml.XmlDocument
            objDOM.XmlResolver = Nothing
            objDOM.Load(_Path)

            xmlRoot = objDOM.DocumentElement.SelectSingleNode("//Interactivity")
            If xmlRoot IsNot Nothing Then
                xmlRoot.Attributes("name").Value = _InteractivityName
                xmlRoot.Attributes("path").Value = _FolderPath
                xmlRoot.Attributes("date").Value = _Date
                xmlRoot.Attributes("version").Value = _Version

                xmlRoot.Attributes("eVersion").Value = Utils.eVersion

                ' Added as project will be corrupted when interaction is saveded again.
                xmlRootSettings = objDOM.DocumentElement.SelectSingleNode("//Settings")
                ' Attributes are assigned, not created, so the file must already carry all of
                ' them, as the blank layout from CreateDirectoryStructre does. A missing one
                ' throws, and the error is logged.
                If xmlRootSettings IsNot Nothing Then
                    xmlRootSettings.Attributes("swfName").Value = _SWFName
                    xmlRootSettings.Attributes("dllName").Value = _DLLName
                    xmlRootSettings.Attributes("height").Value = CStr(_Height)
                    xmlRootSettings.Attributes("width").Value = CStr(_Width)
                    xmlRootSettings.Attributes("left").Value = CStr(_Left)
                    'Default view supports only SCO flash in 2.1
                    xmlRootSettings.Attributes("top").Value = CStr(_Top)
                    xmlRootSettings.Attributes("swfHeight").Value = CStr(_swfHeight) 'Setting the initial window size of the flash
                    xmlRootSettings.Attributes("swfWidth").Value = CStr(_swfWidth) 'Setting the initial window size of the flash
                    xmlRootSettings.Attributes("outPutType").Value = _OutPutType
                    objDOM.Save(_Path)
                    Return True
                Else
                    Return False
                End If

            Else
                Return False
            End If

        Catch ex As Exception
            LogException(ex, CLASSNAME & ".WriteINTFile")
            Return False
        Finally
            objDOM = Nothing
            xmlRoot = Nothing
            xmlRootSettings = Nothing
        End Try
    End Function


#Region "CopyHtml5Pages"

    Public Function CopyHtml5Files(ByVal folderPath As String)
        Dim flashFName As String
        Dim index As Integer = 0
        Dim strPackName As String
        Try
            ' AndAlso binds tighter than Or, so this reads as (version at least 5 and HTML5
            ' enabled) or (pack name equal to the powerpackname resource). Or evaluates both
            ' sides.
            If (Utils.InteractionVersion >= 5) AndAlso (True = IsHTML5Enabled) Or Utils.packName.ToLower().Equals(GetString("powerpackname")) Then

                ' For this one pack with HTML5 enabled, the template pack is chosen from fixed
                ' folders under the install path: the second name if its HTML5 folder exists, else
                ' the third if its folder exists, else the first.
                If Utils.packName.Equals("IT Pack") AndAlso True = IsHTML5Enabled Then
                    strPackName = "Raptivity HTML5 Starter Pack"
                    If IO.Directory.Exists(Utils.ApplicationInstallPath + "\IM_Packs\Raptivity Essential Pack\HTML5") Then
                        strPackName = "Raptivity Essential Pack"
                    ElseIf IO.Directory.Exists(Utils.ApplicationInstallPath + "\IM_Packs\Raptivity Zest Software\HTML5") Then
                        strPackName = "Raptivity Zest Software"

                    End If
                Else
                    strPackName = Utils.packName
                End If
                'For Template interaction only with h5
                flashFName = System.IO.Path.GetFileNameWithoutExtension(_SWFName)
                Dim strHtml5Path As String
                ' Templates live in <InteractivitesFolder>\<pack>\HTML5\<swf base name>. When that
                ' folder is missing, the folder name comes from ReplaceIMName's mapping instead.
                If IO.Directory.Exists(Utils.INIManager.InteractivitesFolder + "\" & strPackName + "\HTML5\" & flashFName) = False Then
                    strHtml5Path = Utils.INIManager.InteractivitesFolder + "\" & strPackName + "\HTML5\" & ReplaceIMName(strPackName, _SWFName)
                Else
                    strHtml5Path = Utils.INIManager.InteractivitesFolder + "\" & strPackName + "\HTML5\" & flashFName
                End If


                ' Files are copied only when <folder>\HTML5 is new, so an existing HTML5 folder is
                ' never refreshed. The five template subfolders are flattened into it without
                ' overwrite, so a file name found in two of them throws, which is logged and stops
                ' the remaining copies.
                If Not (IO.Directory.Exists(folderPath + "\HTML5")) Then
                    Directory.CreateDirectory(folderPath + "\HTML5")
                    'copying  html5 files
                    Dim arrFiles() As String = System.IO.Directory.GetFiles(strHtml5Path + "\Activities")
                    For index = 0 To arrFiles.Length - 1
                        If System.IO.File.Exists(arrFiles(index)) Then
                            'you must make sure that the file location does not already exist.
                            System.IO.File.Copy(arrFiles(index), folderPath + "\HTML5\" & ParseFileName(arrFiles(index)))

                        End If
                    Next

                    arrFiles = System.IO.Directory.GetFiles(strHtml5Path + "\Scripts")
                    For index = 0 To arrFiles.Length - 1
                        If System.IO.File.Exists(arrFiles(index)) Then
                            'you must make sure that the file location does not already exist.
                            System.IO.File.Copy(arrFiles(index), folderPath + "\HTML5\" & ParseFileName(arrFiles(index)))

                        End If
                    Next

                    arrFiles = System.IO.Directory.GetFiles(strHtml5Path + "\Styles")
                    For index = 0 To arrFiles.Length - 1
                        If System.IO.File.Exists(arrFiles(index)) Then
                            'you must make sure that the file location does not already exist.
                            System.IO.File.Copy(arrFiles(index), folderPath + "\HTML5\" & ParseFileName(arrFiles(index)))

                        End If
                    Next

                    arrFiles = System.IO.Directory.GetFiles(strHtml5Path + "\Pics")
                    For index = 0 To arrFiles.Length - 1
                        If System.IO.File.Exists(arrFiles(index)) Then
                            'you must make sure that the file location does not already exist.
                            System.IO.File.Copy(arrFiles(index), folderPath + "\HTML5\" & ParseFileName(arrFiles(index)))

                        End If
                    Next

                    arrFiles = System.IO.Directory.GetFiles(strHtml5Path + "\XML")
                    For index = 0 To arrFiles.Length - 1
                        If System.IO.File.Exists(arrFiles(index)) Then
                            'you must make sure that the file location does not already exist.
                            System.IO.File.Copy(arrFiles(index), folderPath + "\HTML5\" & ParseFileName(arrFiles(index)))

                        End If
                    Next

                End If
            End If

        Catch ex As Exception
            LogException(ex, CLASSNAME + ".CopyHtml5Files")
        End Try
    End Function

#End Region

#Region "GetjSFILE FOR Tracking"

    ''' <summary>
    ''' Looks up the base name of swfName, ignoring case, among the oldName attributes of the
    ''' Pack/IM nodes in the pack's IDX\IMName_Mapping.xml, and returns the newName of the first
    ''' match. Returns an empty string when the file is absent, nothing matches or reading fails.
    ''' </summary>
    Public Function ReplaceIMName(ByVal lsPackName As String, ByVal swfName As String) As String
        Dim m_xmlDocument As XmlDocument
        Dim xmlPackNode As XmlNode = Nothing
        m_xmlDocument = New XmlDocument
        Dim m_objNodeList As XmlNodeList
        Dim objEnumerator As IEnumerator
        Dim strOldName As String
        Dim strNewName As String = String.Empty
        Try
            If IO.File.Exists(Utils.INIManager.InteractivitesFolder + "\" + lsPackName + "\IDX\IMName_Mapping.xml") Then
                m_xmlDocument.XmlResolver = Nothing
                m_xmlDocument.Load(Utils.INIManager.InteractivitesFolder + "\" + lsPackName + "\IDX\IMName_Mapping.xml")

                m_objNodeList = m_xmlDocument.SelectNodes("//Pack/IM")
                objEnumerator = m_objNodeList.GetEnumerator()
                Do While objEnumerator.MoveNext
                    xmlPackNode = CType(objEnumerator.Current, XmlNode)
                    If Not (IsNothing(xmlPackNode.Attributes.GetNamedItem("oldName"))) Then
                        ' Both names are lowercased before the comparison, and only the base name
                        ' of swfName counts, so Quiz_A.swf matches an oldName of quiz_a.
                        strOldName = xmlPackNode.Attributes.GetNamedItem("oldName").Value.ToString.ToLower
                        If strOldName = System.IO.Path.GetFileNameWithoutExtension(swfName).ToString.ToLower Then
                            strNewName = xmlPackNode.Attributes.GetNamedItem("newName").Value.ToString
                            Exit Do
                        End If

                    End If

                Loop
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".ReplaceIMName")
        End Try
        Return strNewName
    End Function


    ''' <summary>
    ''' Builds the page script as text. A viewMode of "Preview" fixes the paths to the sibling
    ''' Activities, Pics, Waves and Video folders; any other value uses lassetsPath and adds
    ''' tracking variables and handlers from the publish flags. The movie calls
    ''' &lt;id&gt;_DoFSCommand, either through the page's VBScript shim or through
    ''' Call_For_External_Interface. A getvar command runs PassVar&lt;id&gt;, which passes one
    ''' separator-joined path string to getVariablesForAS3. Returns an empty string on error.
    ''' </summary>
    Private Function GetJSFileCode(ByVal lassetsPath As String, ByVal viewMode As String, ByVal lstroutputtype As String) As String
        Dim strPath As String = String.Empty
        Try
            Dim jsCode As String
            Dim lsInteractivityName As String
            lsInteractivityName = _InteractivityName
            ' The name becomes a script identifier that must match the ID the HTML builders give
            ' the object: My Quiz-1.2 becomes Id_My_Quiz_1_2.
            lsInteractivityName = lsInteractivityName.Replace(".", "_")
            lsInteractivityName = lsInteractivityName.Replace("-", "_")

            lsInteractivityName = "Id_" + lsInteractivityName.Replace(" ", "_")

            jsCode = "//********************************************************" & vbCrLf
            jsCode = jsCode & "//Copyright © 2005-2011 Sample Courseware Co." & vbCrLf
            jsCode = jsCode & "//all rights reserved" & vbCrLf
            jsCode = jsCode & "//********************************************************" & vbCrLf
            jsCode = jsCode & "   " & vbCrLf

            strPath = String.Empty

            'Function for Passing the variable values to Actionscript for this interactivity
            If viewMode = "Preview" Then

                jsCode = jsCode & "function PassVar" & lsInteractivityName & "()" & vbCrLf
                jsCode = jsCode & "{" & vbCrLf
                jsCode = jsCode & "var flashVarString = '';" & vbCrLf
                jsCode = jsCode & "try{" & vbCrLf

                'In case of preview changing the  lassetsPath to DXSSA
                lassetsPath = "../Activities/"

                'setting the path of the xml file from where required details have to extracted
                If StrComp(lstroutputtype.ToLower, "xml", CompareMethod.Text) = 0 Then
                    jsCode = jsCode & "   " & "window.document." & lsInteractivityName & ".SetVariable(""xmlPath"",""" & lassetsPath & _InteractivityName & ".xml"");" & vbCrLf
                    strPath = strPath & lassetsPath & _InteractivityName & ".xml"
                Else
                    jsCode = jsCode & "   " & "window.document." & lsInteractivityName & ".SetVariable(""xmlPath"",""" & lassetsPath & _DLLName & """);" & vbCrLf
                    strPath = strPath & lassetsPath & _DLLName
                End If
                ' Preview fields, in order and joined by AS3StringSeparator: the activity file, an
                ' empty field, Pics, Waves, Video, then three empty fields, which is eight fields
                ' in all.
                strPath = strPath & AS3StringSeparator

                ''Setting the path of the pics folder
                lassetsPath = "../Pics/"
                jsCode = jsCode & "   " & "window.document." & lsInteractivityName & ".SetVariable(""picPath"",""" & lassetsPath & """);" & vbCrLf
                strPath = strPath & AS3StringSeparator & lassetsPath

                ''Setting the path of the waves folder
                lassetsPath = "../Waves/"
                jsCode = jsCode & "   " & "window.document." & lsInteractivityName & ".SetVariable(""soundPath"",""" & lassetsPath & """);" & vbCrLf
                strPath = strPath & AS3StringSeparator & lassetsPath

                ''Setting the path of the videos folder
                lassetsPath = "../Video/"
                jsCode = jsCode & "   " & "window.document." & lsInteractivityName & ".SetVariable(""videoPath"",""" & lassetsPath & """);" & vbCrLf
                strPath = strPath & AS3StringSeparator & lassetsPath
                'For explicitly showing the feedback
                strPath = strPath & AS3StringSeparator
                'In Preview mode we are giving the dynamiccontent flag as false
                strPath = strPath & AS3StringSeparator
                'In Preview mode we are giving the Index.html path as empty string
                strPath = strPath & AS3StringSeparator

                jsCode = jsCode & "flashVarString = '" & strPath & "';" & vbCrLf
                'Added for passing the variable string to actionScript file
                jsCode = jsCode & "window.document." & lsInteractivityName & ".getVariablesForAS3(flashVarString);" & vbCrLf

                jsCode = jsCode & "}catch(ex){}" & vbCrLf
                jsCode = jsCode & "}" & vbCrLf



            Else
                'Must ensureSFO views can be Previewed and not published
                strPath = String.Empty

                ' The four output variables are declared for SCORM, AICC or JavaScript tracking;
                ' shared-object tracking alone does not declare them.
                If (_IsToPublishWithSCORM1_2 = True) Or (_IsToPublishWithSCORM2004 = True) Or (_IsToPublishWithAICC = True) Or (_IsTrackInJavaScript = True) _
                Then
                    jsCode = jsCode & "// These variables store the values for output parameters of the interactivity" & " " & vbCrLf
                    jsCode = jsCode & "var raptivity_score=0;               //Stores the interactivity score" & vbCrLf
                    jsCode = jsCode & "var raptivity_completionStatus=""""; //Stores the completion status of the interactivity" & vbCrLf
                    jsCode = jsCode & "var raptivity_result="""";           //Stores the result of the interactivity" & vbCrLf
                    jsCode = jsCode & "var raptivity_maxscore=0;            //Stores the max score of the interactivity" & vbCrLf
                End If


                If _IsToPublishWithSFO = False Then

                    jsCode = jsCode & "function PassVar" & lsInteractivityName & "()" & vbCrLf
                    jsCode = jsCode & "{" & vbCrLf
                    jsCode = jsCode & "var flashVarString = '';" & vbCrLf
                    jsCode = jsCode & "try{" & vbCrLf

                    'setting the path from where required details have to extracted
                    If StrComp(lstroutputtype.ToLower, "xml", CompareMethod.Text) = 0 Then
                        jsCode = jsCode & "   " & "window.document." & lsInteractivityName & ".SetVariable(""xmlPath"",""" & lassetsPath & _InteractivityName & ".xml"");" & vbCrLf
                        strPath = strPath & lassetsPath & _InteractivityName & ".xml"
                    Else
                        jsCode = jsCode & "   " & "window.document." & lsInteractivityName & ".SetVariable(""xmlPath"",""" & lassetsPath & _DLLName & """);" & vbCrLf
                        strPath = strPath & lassetsPath & _DLLName
                    End If
                    ' Publish fields, in order: the activity file, an empty field, the assets path
                    ' for pictures, the assets path for sounds, the video path, two empty fields,
                    ' and then a tracking kind, which is added only for JavaScript, SCORM or
                    ' shared-object tracking. Pictures and sounds share lassetsPath, matching
                    ' Publish, which puts all the media in one folder.
                    strPath = strPath & AS3StringSeparator
                    ''Setting the path of the pics folder
                    jsCode = jsCode & "   " & "window.document." & lsInteractivityName & ".SetVariable(""picPath"",""" & lassetsPath & """);" & vbCrLf
                    strPath = strPath & AS3StringSeparator & lassetsPath

                    ''Setting the path of the waves folder
                    jsCode = jsCode & "   " & "window.document." & lsInteractivityName & ".SetVariable(""soundPath"",""" & lassetsPath & """);" & vbCrLf
                    strPath = strPath & AS3StringSeparator & lassetsPath

                    ''Setting the path of the videos folder
                    If StrComp(lassetsPath, "", CompareMethod.Text) = 0 Then
                        ' An empty assets path stays empty for video. In the other branch a
                        ' subfolder path gets ../ in front, so media/ becomes ../media/.
                        jsCode = jsCode & "   " & "window.document." & lsInteractivityName & ".SetVariable(""videoPath"",""" & lassetsPath & """);" & vbCrLf
                        strPath = strPath & AS3StringSeparator & lassetsPath
                    Else
                        jsCode = jsCode & "   " & "window.document." & lsInteractivityName & ".SetVariable(""videoPath"",""" & "../" & lassetsPath & """);" & vbCrLf
                        strPath = strPath & AS3StringSeparator & "../" & lassetsPath
                    End If
                    strPath = strPath & AS3StringSeparator
                    'For setting the top frames taskbar as blank
                    strPath = strPath & AS3StringSeparator

                    ' SCORM and JavaScript tracking both pass the Tracking_HTML resource text.
                    ' AICC alone adds no tracking field.
                    If ((_IsTrackInJavaScript = True) Or (_IsToPublishWithSCORM1_2 = True) Or (_IsToPublishWithSCORM2004 = True)) Then
                        jsCode = jsCode & "   " & "window.document." & lsInteractivityName & ".SetVariable(""OutPutType"",""" & GetString("Tracking_HTML") & """);" & vbCrLf
                        strPath = strPath & AS3StringSeparator & GetString("Tracking_HTML")

                    ElseIf (_IsTrackInSharedObject = True) Then
                        jsCode = jsCode & "   " & "window.document." & lsInteractivityName & ".SetVariable(""OutPutType"",""" & GetString("Tracking_Shared_Object") & """);" & vbCrLf
                        strPath = strPath & AS3StringSeparator & GetString("Tracking_Shared_Object")
                    End If
                    jsCode = jsCode & "flashVarString = '" & strPath & "';" & vbCrLf
                    'Added for passing the variable string to actionScript file
                    jsCode = jsCode & "window.document." & lsInteractivityName & ".getVariablesForAS3(flashVarString);" & vbCrLf

                    jsCode = jsCode & "}catch(ex){}" & vbCrLf
                    jsCode = jsCode & "}" & vbCrLf

                End If

            End If

            'Call the SD_DOFSCommand to take care of call backs from teh actionscript file of the interactivity
            jsCode = jsCode & "function " & lsInteractivityName & "_DoFSCommand(command, args) " & vbCrLf
            jsCode = jsCode & "{" & vbCrLf

            ' The getvar branch is written for preview and for publishing without SFO, the two
            ' cases in which PassVar was generated above.
            If (_IsToPublishWithSFO = False) Or (StrComp(UCase(viewMode), "PREVIEW", CompareMethod.Binary) = 0) Then
                jsCode = jsCode & "if(command==""getvar"")" & vbCrLf
                jsCode = jsCode & "{" & vbCrLf
                jsCode = jsCode & "   PassVar" & lsInteractivityName & "();" & vbCrLf
                jsCode = jsCode & "}" & vbCrLf
            End If



            If StrComp(UCase(viewMode), "PREVIEW", CompareMethod.Binary) <> 0 Then
                'Tracking will happen using the JS code only if user selects the option : Tracking using Java Script in Tracking Options
                If _IsTrackInJavaScript = True Then
                    ' When a getvar branch was written, the switch goes into its else; for SFO,
                    ' the switch stands alone in the function body.
                    If _IsToPublishWithSFO = False Then
                        jsCode = jsCode & "else" & vbCrLf
                        jsCode = jsCode & "{" & vbCrLf
                    End If
                    jsCode = jsCode & "// This function sets the values of the variables" & vbCrLf
                    jsCode = jsCode & " " & vbCrLf
                    jsCode = jsCode & "    switch(command)" & vbCrLf
                    jsCode = jsCode & "    {" & vbCrLf
                    jsCode = jsCode & "        case ""CompletionStatus"":" & vbCrLf
                    jsCode = jsCode & "                 raptivity_completionStatus = args;" & vbCrLf
                    jsCode = jsCode & "                 break;" & vbCrLf
                    jsCode = jsCode & "        case ""Score"":" & vbCrLf
                    jsCode = jsCode & "                 raptivity_score = args;" & vbCrLf
                    jsCode = jsCode & "                 break;" & vbCrLf
                    jsCode = jsCode & "        case ""Result"":" & vbCrLf
                    jsCode = jsCode & "                 raptivity_result = args;" & vbCrLf
                    jsCode = jsCode & "                 break;" & vbCrLf
                    jsCode = jsCode & "        case ""MaxScore"":" & vbCrLf
                    jsCode = jsCode & "                 raptivity_maxscore = args;" & vbCrLf
                    jsCode = jsCode & "                 break;" & vbCrLf
                    jsCode = jsCode & "    }" & vbCrLf
                    If _IsToPublishWithSFO = False Then
                        jsCode = jsCode & "}" & vbCrLf
                    End If

                End If

                ' scormData carries Score$MinScore$MaxScore$Status$Time, so 80$0$100$completed$35
                ' gives Score 80, MinScore 0, MaxScore 100, Status completed and TimeValue 35.
                ' SCORM passes these to PassVarToLMS, while AICC writes raptivity_completionStatus
                ' and raptivity_score into the top frame's form.
                If (_IsToPublishWithSCORM1_2 = True) Or (_IsToPublishWithSCORM2004 = True) Or (_IsToPublishWithAICC = True) Then
                    jsCode = jsCode & "if(command==""scormData"")" & vbCrLf
                    jsCode = jsCode & "{" & vbCrLf
                    jsCode = jsCode & "   str = String(args).split(""$"")" & vbCrLf
                    jsCode = jsCode & "Score=str[0];" & vbCrLf
                    jsCode = jsCode & "MinScore=str[1];" & vbCrLf
                    jsCode = jsCode & "MaxScore=str[2];" & vbCrLf
                    jsCode = jsCode & "Status=str[3];" & vbCrLf
                    jsCode = jsCode & "TimeValue=str[4];" & vbCrLf

                    If (_IsToPublishWithSCORM1_2 = True) Or (_IsToPublishWithSCORM2004 = True) Then
                        jsCode = jsCode & "PassVarToLMS(Score, MinScore, MaxScore, Status, TimeValue);" & vbCrLf
                    ElseIf (_IsToPublishWithAICC = True) Then
                        jsCode = jsCode & "window.parent.frames[""topFrame""].frmAiccData.hidAiccStatus.value = raptivity_completionStatus;" & vbCrLf
                        jsCode = jsCode & "window.parent.frames[""topFrame""].frmAiccData.hidAiccScore.value=raptivity_score;" & vbCrLf
                    End If
                    jsCode = jsCode & "}" & vbCrLf
                    ' Any other command updates the matching raptivity_ variable. Once a
                    ' completion status is set, the score is reported with MinScore and TimeValue
                    ' both 0.
                    jsCode = jsCode & "else" & vbCrLf 'For Tracking using SCORM
                    jsCode = jsCode & "{" & vbCrLf
                    jsCode = jsCode & "switch(command)" & vbCrLf
                    jsCode = jsCode & "{" & vbCrLf
                    jsCode = jsCode & "case ""CompletionStatus"":" & vbCrLf
                    jsCode = jsCode & "raptivity_completionStatus = args;" & vbCrLf
                    jsCode = jsCode & "break;" & vbCrLf
                    jsCode = jsCode & "case ""Score"":" & vbCrLf
                    jsCode = jsCode & "raptivity_score = args;" & vbCrLf
                    jsCode = jsCode & "break;" & vbCrLf
                    jsCode = jsCode & "case ""Result"":" & vbCrLf
                    jsCode = jsCode & "raptivity_result = args;" & vbCrLf
                    jsCode = jsCode & "break;" & vbCrLf
                    jsCode = jsCode & "case ""MaxScore"":" & vbCrLf
                    jsCode = jsCode & "raptivity_maxscore = args;" & vbCrLf
                    jsCode = jsCode & "break;" & vbCrLf
                    jsCode = jsCode & "}" & vbCrLf
                    jsCode = jsCode & "Score=raptivity_score;" & vbCrLf
                    jsCode = jsCode & "MinScore=0;" & vbCrLf
                    jsCode = jsCode & "Status=raptivity_completionStatus;" & vbCrLf
                    jsCode = jsCode & "MaxScore=raptivity_maxscore;" & vbCrLf
                    jsCode = jsCode & "TimeValue=0;" & vbCrLf
                    jsCode = jsCode & "if (Status != """") " & vbCrLf
                    jsCode = jsCode & "{"
                    If (_IsToPublishWithSCORM1_2 = True) Or (_IsToPublishWithSCORM2004 = True) Then
                        jsCode = jsCode & "PassVarToLMS(Score, MinScore, MaxScore, Status, TimeValue);" & vbCrLf
                    ElseIf (_IsToPublishWithAICC = True) Then
                        jsCode = jsCode & "window.parent.frames[""topFrame""].frmAiccData.hidAiccStatus.value = raptivity_completionStatus;" & vbCrLf
                        jsCode = jsCode & "window.parent.frames[""topFrame""].frmAiccData.hidAiccScore.value=raptivity_score;" & vbCrLf
                    End If
                    jsCode = jsCode & "}"
                    jsCode = jsCode & "}" & vbCrLf
                End If


            End If
            ' Closes the DoFSCommand function opened above.
            jsCode = jsCode & "}" & vbCrLf
            ' NFRMessage is written only when publishing (empty viewMode) with IsNFR set, which is
            ' the same case in which the publish pages add it to their onLoad handler.
            If viewMode = "" Then
                If (GlobalVars.InteractionManager.IsNFR) Then
                    jsCode = jsCode & "function NFRMessage()" & vbCrLf
                    jsCode = jsCode & "{" & vbCrLf
                    jsCode = jsCode & "alert(""" & GetString("NFR_Publish_Onload") & """);" & vbCrLf
                    jsCode = jsCode & "}" & vbCrLf
                End If

            End If

            jsCode = jsCode & vbCrLf
            ' Gives the movie a second entry point into the same dispatcher.
            jsCode = jsCode & "function Call_For_External_Interface(command, args) {" & vbCrLf
            jsCode = jsCode & lsInteractivityName & "_DoFSCommand(command, args); " & vbCrLf
            jsCode = jsCode & "}" & vbCrLf

            GetJSFileCode = jsCode


        Catch ex As Exception
            LogException(ex, CLASSNAME & ".GetJSFileCode")
            GetJSFileCode = ""
        End Try

    End Function

    ''' <summary>
    ''' gets the jsfile for tracking
    ''' </summary>
    ''' <returns>The string having code of the js file</returns>
    Private Function GetJSFileCodeForTracking() As String
        ' Only the OutPutType variable is set, with JavaScript tracking winning over shared-object
        ' tracking; with neither set, the function body is empty. Publish appends this to the SFO
        ' form of GetJSFileCode, which has no PassVar function of its own.
        Try
            Dim jsCode As String = ""
            Dim lsInteractivityName As String
            lsInteractivityName = _InteractivityName
            lsInteractivityName = lsInteractivityName.Replace(".", "_")
            lsInteractivityName = lsInteractivityName.Replace("-", "_")
            lsInteractivityName = "Id_" + lsInteractivityName.Replace(" ", "_")

            'Function for Passing the variable values to Actionscript for this interactivity
            jsCode = jsCode & "function PassVar" & lsInteractivityName & "()" & vbCrLf
            jsCode = jsCode & "{" & vbCrLf
            'Setting the variable for the OutPutType in the interactivity
            If _IsTrackInJavaScript = True Then
                jsCode = jsCode & "   " & "window.document." & lsInteractivityName & ".SetVariable(""OutPutType"",""" & GetString("Tracking_HTML") & """);" & vbCrLf
            ElseIf _IsTrackInSharedObject = True Then
                jsCode = jsCode & "   " & "window.document." & lsInteractivityName & ".SetVariable(""OutPutType"",""" & GetString("Tracking_Shared_Object") & """);" & vbCrLf
            End If

            jsCode = jsCode & "}" & vbCrLf

            GetJSFileCodeForTracking = jsCode

        Catch ex As Exception
            LogException(ex, CLASSNAME & ".GetJSFileCodeForTracking")
            GetJSFileCodeForTracking = ""
        End Try
    End Function
#End Region


#Region "AppendMsgIfResaleVerExists"
    ''' <summary>
    ''' Builds the page title: the interactivity name, followed by the PartnerCopyText resource when
    ''' IsNFR is set. On an exception it returns Nothing, which the page builders concatenate as an
    ''' empty title.
    ''' </summary>
    Public Function AppendMsgIfResaleVerExists() As String
        Try
            If GlobalVars.InteractionManager.IsNFR Then
                AppendMsgIfResaleVerExists = _InteractivityName + " " + GetString("PartnerCopyText")
            Else
                AppendMsgIfResaleVerExists = _InteractivityName
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".AppendMsgIfResaleVesExists")
        End Try
    End Function
#End Region


    ''' <summary>
    ''' Builds the page that hosts the movie. For Preview it returns only the body: a VBScript shim
    ''' routing &lt;id&gt;_FSCommand to &lt;id&gt;_DoFSCommand, plus object and embed tags loading
    ''' ../Activities/&lt;swf&gt;; Preview adds the head itself. Otherwise it returns a full page
    ''' whose head loads &lt;name&gt;.js and the SCORM or AICC scripts and sets the onload handlers.
    ''' A False compliance flag adds wmode transparent to both the object and the embed.
    ''' </summary>
    Private Function GetHTMLCode(ByVal lassetsPath As String, ByVal viewMode As String, ByVal pbComplianceFlag As Boolean) As String
        Try
            Dim HTMLCode As String
            Dim lsInteractivityName As String
            Dim swfName As String = _SWFName
            Dim weight As Integer
            Dim height As Integer

            Dim left As Integer
            Dim top As Integer

            ' The movie is centered in the preview window: a 1024 by 768 window and a 780 by 500
            ' view give left 122 and top 134. A view wider or taller than the window gives 0. CInt
            ' rounds halves to even, so a 1025-wide window gives 122.5, which becomes 122.
            If InteractivityWidth <= PreviewWindowWidth Then
                left = CInt((PreviewWindowWidth / 2) - (InteractivityWidth() / 2))
            Else
                left = 0
            End If
            If InteractivityHeight <= PreviewWindowHeight Then
                top = CInt((PreviewWindowHeight / 2) - (InteractivityHeight() / 2))
            Else
                top = 0
            End If

            ' Outside preview, the published page uses the swf size unless ToUseViewSize is set;
            ' preview always uses the view size.
            If _IsPreview = False Then
                If _IsToUseViewSize = False Then
                    weight = _swfWidth
                    height = _swfHeight
                Else
                    weight = _Width
                    height = _Height
                End If
            Else
                weight = _Width
                height = _Height
            End If

            lsInteractivityName = _InteractivityName
            lsInteractivityName = lsInteractivityName.Replace(".", "_")
            lsInteractivityName = lsInteractivityName.Replace("-", "_")

            lsInteractivityName = "Id_" + lsInteractivityName.Replace(" ", "_")

            ' Only the exact, case-sensitive string Preview takes the preview form here.
            If viewMode = "Preview" Then
                'Loading the html file to preview from activities folder
                HTMLCode = ""
                HTMLCode = HTMLCode & "<BODY style=""background-color:#c0c0c0"">"
                HTMLCode = HTMLCode & vbCrLf
                HTMLCode = HTMLCode & "<SCRIPT LANGUAGE=JavaScript>" & vbCrLf
                HTMLCode = HTMLCode & "<!--" & vbCrLf
                HTMLCode = HTMLCode & "if (navigator.appName && navigator.appName.indexOf(""Microsoft"") != -1 &&" & vbCrLf
                HTMLCode = HTMLCode & "navigator.userAgent.indexOf(""Windows"") != -1 && navigator.userAgent.indexOf(""Windows 3.1"") == -1) {" & vbCrLf
                HTMLCode = HTMLCode & "document.write('<SCRIPT LANGUAGE=VBScript\> \n');" & vbCrLf
                HTMLCode = HTMLCode & "document.write('on error resume next \n');" & vbCrLf
                HTMLCode = HTMLCode & "document.write('Sub " & lsInteractivityName & "_FSCommand(ByVal command, ByVal args)\n');" & vbCrLf
                HTMLCode = HTMLCode & "document.write('  call " & lsInteractivityName & "_DoFSCommand(command, args)\n');" & vbCrLf
                HTMLCode = HTMLCode & "document.write('end sub\n');" & vbCrLf
                HTMLCode = HTMLCode & "document.write('</SCRIPT\> \n');" & vbCrLf
                HTMLCode = HTMLCode & "}" & vbCrLf
                HTMLCode = HTMLCode & "//-->" & vbCrLf
                HTMLCode = HTMLCode & "</SCRIPT>" & vbCrLf


                'In case of preview loading the file from DXSSA
                lassetsPath = "../Activities/"

                HTMLCode = HTMLCode & "<OBJECT classid=""clsid:D27CDB6E-AE6D-11cf-96B8-444553540000""" & vbCrLf
                HTMLCode = HTMLCode & "codebase = ""http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=5,0,0,0""" & vbCrLf
                ' The object ID is the sanitized name that GetJSFileCode's functions use, which
                ' ties the page's FSCommand shim to the script.
                HTMLCode = HTMLCode & "ID=" & lsInteractivityName & " style=""position:absolute;top:" & top & ";left:" & left & ";Z-Index:1;"" WIDTH=" & weight & " HEIGHT=" & height & " >" & vbCrLf

                'Case - InitWindowSize-1
                If pbComplianceFlag Then
                    HTMLCode = HTMLCode & "<PARAM NAME=movie VALUE=""" & lassetsPath & swfName & """> <PARAM NAME=quality VALUE=high>" & vbCrLf
                Else
                    HTMLCode = HTMLCode & "<PARAM NAME=movie VALUE=""" & lassetsPath & swfName & """> <PARAM NAME=quality VALUE=high><PARAM NAME=wmode VALUE=transparent>" & vbCrLf
                End If


                HTMLCode = HTMLCode & "<PARAM NAME=""allowScriptAccess"" value=""always"" />"

                If pbComplianceFlag Then
                    HTMLCode = HTMLCode & "<EMBED src=""" & lassetsPath & swfName & """ swLiveConnect=true NAME=" & lsInteractivityName & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"""
                    HTMLCode = HTMLCode & " height=" & height & " width=" & weight & " ></EMBED>" & vbCrLf
                Else
                    HTMLCode = HTMLCode & "<EMBED src=""" & lassetsPath & swfName & """ swLiveConnect=true NAME=" & lsInteractivityName & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"""
                    HTMLCode = HTMLCode & " height=" & height & " width=" & weight & " wmode=transparent ></EMBED>" & vbCrLf
                End If

                HTMLCode = HTMLCode & "</OBJECT></BODY></HTML>" & vbCrLf

            Else

                ''!!!!!!INTERACTIVITY SELECTED FOR PEVIEW BY --DYNAMIC CONTENT--

                HTMLCode = ""
                'Changes made to add feedback to preview taskbar
                HTMLCode = HTMLCode & "<HTML><HEAD>" &
                "<script Language=""Javascript"" src=""" & lassetsPath & _InteractivityName & ".js""></script>" & vbCrLf &
                "<TITLE>" & AppendMsgIfResaleVerExists() & "</TITLE>"
                ' Script tags for the tracking standard: the first True flag among SCORM 1.2,
                ' SCORM 2004 and AICC wins, matching the files that CopyScoAiccJSFilesToPublish
                ' copies.
                If (_IsToPublishWithSCORM1_2 = True) Then
                    HTMLCode = HTMLCode & "<script Language=""Javascript"" src=""" & lassetsPath & "APIWrapper.js""></script>" & vbCrLf
                    HTMLCode = HTMLCode & "<script Language=""Javascript"" src=""" & lassetsPath & "SCOFunctions.js""></script>" & vbCrLf
                ElseIf (_IsToPublishWithSCORM2004 = True) Then
                    HTMLCode = HTMLCode & "<script Language=""Javascript"" src=""" & lassetsPath & "APIWrapper2004.js""></script>" & vbCrLf
                    HTMLCode = HTMLCode & "<script Language=""Javascript"" src=""" & lassetsPath & "SCOFunctions2004.js""></script>" & vbCrLf
                ElseIf (_IsToPublishWithAICC = True) Then
                    HTMLCode = HTMLCode & "<script Language=""Javascript"" src=""" & lassetsPath & "Aicc.js""></script>" & vbCrLf
                End If
                ' SCORM pages call loadPage on load and unloadPage on unload. With IsNFR set, they
                ' also call NFRMessage, which GetJSFileCode defines in publish mode.
                If (GlobalVars.InteractionManager.IsNFR) Then
                    If (_IsToPublishWithSCORM1_2 = True) Or (_IsToPublishWithSCORM2004 = True) Then
                        HTMLCode = HTMLCode & "</HEAD><BODY onLoad=""javascript:NFRMessage();loadPage();"" onunload=""javascript:unloadPage();"">"
                    Else
                        HTMLCode = HTMLCode & "</HEAD><BODY onLoad=NFRMessage() style=""background-color:#c0c0c0"">"
                    End If
                Else
                    If (_IsToPublishWithSCORM1_2 = True) Or (_IsToPublishWithSCORM2004 = True) Then
                        HTMLCode = HTMLCode & "</HEAD><BODY onload=""javascript:loadPage();"" onunload=""javascript:unloadPage();"">"
                    Else
                        HTMLCode = HTMLCode & "</HEAD><BODY style=""background-color:#c0c0c0"">"
                    End If
                End If
                HTMLCode = HTMLCode & vbCrLf
                HTMLCode = HTMLCode & "<SCRIPT LANGUAGE=JavaScript>" & vbCrLf
                HTMLCode = HTMLCode & "<!--" & vbCrLf
                HTMLCode = HTMLCode & "if (navigator.appName && navigator.appName.indexOf(""Microsoft"") != -1 &&" & vbCrLf
                HTMLCode = HTMLCode & "navigator.userAgent.indexOf(""Windows"") != -1 && navigator.userAgent.indexOf(""Windows 3.1"") == -1) {" & vbCrLf
                HTMLCode = HTMLCode & "document.write('<SCRIPT LANGUAGE=VBScript\> \n');" & vbCrLf
                HTMLCode = HTMLCode & "document.write('on error resume next \n');" & vbCrLf
                HTMLCode = HTMLCode & "document.write('Sub " & lsInteractivityName & "_FSCommand(ByVal command, ByVal args)\n');" & vbCrLf
                HTMLCode = HTMLCode & "document.write('  call " & lsInteractivityName & "_DoFSCommand(command, args)\n');" & vbCrLf
                HTMLCode = HTMLCode & "document.write('end sub\n');" & vbCrLf
                HTMLCode = HTMLCode & "document.write('</SCRIPT\> \n');" & vbCrLf
                HTMLCode = HTMLCode & "}" & vbCrLf
                HTMLCode = HTMLCode & "//-->" & vbCrLf
                HTMLCode = HTMLCode & "</SCRIPT>" & vbCrLf

                HTMLCode = HTMLCode & "<OBJECT classid=""clsid:D27CDB6E-AE6D-11cf-96B8-444553540000""" & vbCrLf
                HTMLCode = HTMLCode & "codebase = ""http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=5,0,0,0""" & vbCrLf

                'Add the parameters
                HTMLCode = HTMLCode & "ID=" & lsInteractivityName & " style=""position:absolute;top:" & top & ";left:" & left & ";Z-Index:1;"" WIDTH=" & weight & " HEIGHT=" & height & " >" & vbCrLf

                'Case - InitWindowSize-1
                If pbComplianceFlag Then
                    HTMLCode = HTMLCode & "<PARAM NAME=movie VALUE=""" & lassetsPath & swfName & """> <PARAM NAME=quality VALUE=high>" & vbCrLf
                Else
                    HTMLCode = HTMLCode & "<PARAM NAME=movie VALUE=""" & lassetsPath & swfName & """> <PARAM NAME=quality VALUE=high><PARAM NAME=wmode VALUE=transparent>" & vbCrLf
                End If

                HTMLCode = HTMLCode & "<PARAM NAME=""allowScriptAccess"" value=""always"" />"
                'Case - InitWindowSize-1
                If pbComplianceFlag Then
                    HTMLCode = HTMLCode & "<EMBED src=""" & lassetsPath & swfName & """ swLiveConnect=true NAME=" & lsInteractivityName & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" & height & " width=" & weight & " allowScriptAccess=""always"" ></EMBED>" & vbCrLf
                Else
                    HTMLCode = HTMLCode & "<EMBED src=""" & lassetsPath & swfName & """ swLiveConnect=true NAME=" & lsInteractivityName & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"" height=" & height & " width=" & weight & " wmode=transparent allowScriptAccess=""always""></EMBED>" & vbCrLf
                End If

                HTMLCode = HTMLCode & "</OBJECT></BODY></HTML>" & vbCrLf

            End If
            Return HTMLCode
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".GetHTMLCode")
        End Try
    End Function

#Region "CopyFiles"

    ' Purpose : This function is used to copy all the media files from the REngine temp folder to Publish folder 
    ' of the corresponding interactivity folder to proceed the publishting process

    ' Adds media files to their specified path while publishing
    Public Sub CopyFiles(ByVal copyFileList As ArrayList)
        Dim i As Integer
        Dim copyFileName As String
        Try

            ' Each entry is a destination path in the form SendTo returns. Only entries ending in
            ' *$* are copied: that marker is removed, and when \A\ follows it is removed too and
            ' the file is taken from the asset subfolder. Example:
            ' <SendToPath>\media\pic.png\A\*$* deletes <SendToPath>\media\pic.png and copies
            ' <publish>\media\pic.png there. An entry shorter than three characters throws, which
            ' is logged and stops the remaining copies.
            For i = 0 To (copyFileList.Count - 1)
                copyFileName = CType(copyFileList(i), String)
                If StrComp(copyFileName.Substring(copyFileName.Length - 3, 3), "*$*", CompareMethod.Text) = 0 Then
                    copyFileName = copyFileName.Remove(copyFileName.Length - 3, 3)
                    If StrComp(copyFileName.Substring(copyFileName.Length - 3, 3), "\A\", CompareMethod.Text) = 0 Then
                        copyFileName = copyFileName.Remove(copyFileName.Length - 3, 3)
                        ' The existing file is deleted first because File.Copy without overwrite
                        ' fails when the target exists.
                        File.Delete(copyFileName)
                        File.Copy(_FolderPath & "\Publish" & PublishFolderName & "\" & _AssetFolderName & "\" & ParseFileName(copyFileName), _SendToPath & "\" & _AssetFolderName & "\" & ParseFileName(copyFileName))
                    Else
                        File.Delete(copyFileName)
                        File.Copy(_FolderPath & "\Publish" & PublishFolderName & "\" & ParseFileName(copyFileName), _SendToPath & "\" & ParseFileName(copyFileName))
                    End If
                End If
            Next
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".CopyFiles")
        End Try
    End Sub

#End Region

#Region "Copying Sco Files for SFO Apps"

    Public Sub CopyScoFilesToPublish(ByVal PublishPath As String)
        Try
            Dim PublishTemplatePath As String
            ' Copies the schema files for the chosen SCORM version from the Publish\Template
            ' folder under the application's base directory. Each file is copied only if the
            ' template has it, and without overwrite, so this relies on Publish having emptied the
            ' publish folder.
            PublishTemplatePath = AppDomain.CurrentDomain.BaseDirectory & "Publish\Template"
            Dim FSO As Object
            FSO = CreateObject("Scripting.FileSystemObject")
            ' SCORM 1.2 takes precedence over 2004 when both are set, as it does in the other
            ' publish helpers.
            If IsToPublishWithSCORM1_2 = True Then
                If File.Exists(PublishTemplatePath & "\adlcp_rootv1p2.xsd") Then
                    File.Copy(PublishTemplatePath & "\adlcp_rootv1p2.xsd", PublishPath & "\adlcp_rootv1p2.xsd")
                End If

                If File.Exists(PublishTemplatePath & "\ims_xml.xsd") Then
                    File.Copy(PublishTemplatePath & "\ims_xml.xsd", PublishPath & "\ims_xml.xsd")
                End If

                If File.Exists(PublishTemplatePath & "\imscp_rootv1p1p2.xsd") Then
                    File.Copy(PublishTemplatePath & "\imscp_rootv1p1p2.xsd", PublishPath & "\imscp_rootv1p1p2.xsd")
                End If

                If File.Exists(PublishTemplatePath & "\imsmd_rootv1p2p1.xsd") Then
                    File.Copy(PublishTemplatePath & "\imsmd_rootv1p2p1.xsd", PublishPath & "\imsmd_rootv1p2p1.xsd")
                End If
            ElseIf IsToPublishWithSCORM2004 = True Then
                If File.Exists(PublishTemplatePath & "\adlcp_v1p3.xsd") Then
                    File.Copy(PublishTemplatePath & "\adlcp_v1p3.xsd", PublishPath & "\adlcp_v1p3.xsd")
                End If

                If File.Exists(PublishTemplatePath & "\ims_xml.xsd") Then
                    File.Copy(PublishTemplatePath & "\ims_xml.xsd", PublishPath & "\ims_xml.xsd")
                End If

                If File.Exists(PublishTemplatePath & "\imscp_v1p1.xsd") Then
                    File.Copy(PublishTemplatePath & "\imscp_v1p1.xsd", PublishPath & "\imscp_v1p1.xsd")
                End If

                If File.Exists(PublishTemplatePath & "\imsmd_rootv1p2p1.xsd") Then
                    File.Copy(PublishTemplatePath & "\imsmd_rootv1p2p1.xsd", PublishPath & "\imsmd_rootv1p2p1.xsd")
                End If
            ElseIf IsToPublishWithAICC = True Then
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".CopyScoFilesToPublish")
        End Try
    End Sub

#End Region

#Region "CreateAiccFiles"
    Public Function CreateAICCFiles(ByVal PublishPath As String)
        Dim MaxScore As Integer
        Dim objAiccFiles As AiccDLL.cCreateAICCFiles
        Try
            If GlobalVars.InteractionManager Is Nothing Then
                GlobalVars.InteractionManager = New REngineInteractionManager.InteractionManager(GetSingletonINIObject)
            End If
            ' The maximum score is read from the activity file and passed as text, together with
            ' the interactivity name and the publish path. AiccDLL writes the AICC course files
            ' into the publish folder, and any error is only logged.
            MaxScore = GlobalVars.InteractionManager.GetMaxScore(_FolderPath & "\Activities\" & _DLLName)
            objAiccFiles = New AiccDLL.cCreateAICCFiles

            objAiccFiles.FileName = InteractivityName
            objAiccFiles.CoursePath = PublishPath
            objAiccFiles.MaxScore = CStr(MaxScore)
            objAiccFiles.AuthorName = INIManager.ApplicationName
            objAiccFiles.VendorName = INIManager.ApplicationName
            objAiccFiles.CreateAiccFiles()
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".CreateAICCFiles")
        Finally
            objAiccFiles = Nothing
        End Try
    End Function


#End Region

#Region "Copying Aicc Files for SFO Apps"
    Public Sub CopyAICCFilesToPublish(ByVal PublishPath As String)
        Dim PublishTemplatePath As String
        Dim FSO As Object
        Try
            PublishTemplatePath = AppDomain.CurrentDomain.BaseDirectory & "Publish\Template"
            FSO = CreateObject("Scripting.FileSystemObject")
            ' Copies the AICC template pages that exist in the template folder into the publish
            ' folder, without overwrite.
            If IsToPublishWithAICC = True Then
                If File.Exists(PublishTemplatePath & "\Track.htm") Then
                    File.Copy(PublishTemplatePath & "\Track.htm", PublishPath & "\Track.htm")
                End If
                If File.Exists(PublishTemplatePath & "\AiccIndex.html") Then
                    File.Copy(PublishTemplatePath & "\AiccIndex.html", PublishPath & "\AiccIndex.html")
                End If
                If File.Exists(PublishTemplatePath & "\Index.html") Then
                    File.Copy(PublishTemplatePath & "\Index.html", PublishPath & "\Index.html")
                End If
                If File.Exists(PublishTemplatePath & "\Top.html") Then
                    File.Copy(PublishTemplatePath & "\Top.html", PublishPath & "\Top.html")
                End If
                If File.Exists(PublishTemplatePath & "\Loading.html") Then
                    File.Copy(PublishTemplatePath & "\Loading.html", PublishPath & "\Loading.html")
                End If
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".CopyAICCFilesToPublish")
        Finally
            FSO = Nothing
        End Try
    End Sub

    Public Sub CopyScoAiccJSFilesToPublish(ByVal PublishPath As String)
        Try
            Dim PublishTemplatePath As String
            PublishTemplatePath = AppDomain.CurrentDomain.BaseDirectory & "Publish\Template"
            Dim FSO As Object
            FSO = CreateObject("Scripting.FileSystemObject")
            ' Copies the script files that the page's script tags name: APIWrapper.js and
            ' SCOFunctions.js for SCORM 1.2, their 2004 variants for SCORM 2004, or Aicc.js for
            ' AICC, with the same precedence as GetHTMLCode.
            If IsToPublishWithSCORM1_2 = True Then
                If File.Exists(PublishTemplatePath & "\APIWrapper.js") Then
                    File.Copy(PublishTemplatePath & "\APIWrapper.js", PublishPath & "\APIWrapper.js")
                End If
                If File.Exists(PublishTemplatePath & "\SCOFunctions.js") Then
                    File.Copy(PublishTemplatePath & "\SCOFunctions.js", PublishPath & "\SCOFunctions.js")
                End If
            ElseIf IsToPublishWithSCORM2004 = True Then
                If File.Exists(PublishTemplatePath & "\APIWrapper2004.js") Then
                    File.Copy(PublishTemplatePath & "\APIWrapper2004.js", PublishPath & "\APIWrapper2004.js")
                End If
                If File.Exists(PublishTemplatePath & "\SCOFunctions2004.js") Then
                    File.Copy(PublishTemplatePath & "\SCOFunctions2004.js", PublishPath & "\SCOFunctions2004.js")
                End If
            ElseIf IsToPublishWithAICC = True Then
                If File.Exists(PublishTemplatePath & "\Aicc.js") Then
                    File.Copy(PublishTemplatePath & "\Aicc.js", PublishPath & "\Aicc.js")
                End If
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".CopyScoAiccJSFilesToPublish")
        End Try
    End Sub
#End Region


    Private Function GetHTMLCodeForSFOAndSCORM(ByVal lassetsPath As String, ByVal viewMode As String, ByVal pbComplianceFlag As Boolean) As String
        Try

            Dim HTMLCode As String
            Dim lsInteractivityName As String

            Dim weight As Integer
            Dim height As Integer

            ' Builds the page for the SFO swf with the same head and FSCommand shim as
            ' GetHTMLCode's publish page. The movie, however, is <name>.swf beside the page and is
            ' placed at the stored _Top and _Left instead of being centered.
            If _IsPreview = False Then
                If _IsToUseViewSize = False Then
                    weight = _swfWidth
                    height = _swfHeight
                Else
                    weight = _Width
                    height = _Height
                End If
            Else
                weight = _Width
                height = _Height
            End If
            'Replacing the characters (DOT (.) and Hyphen (-)) from the path string. This 
            'is done because while publishing the  interactivity (which has dot(.) in its name),
            'error while publishing is occurred
            lsInteractivityName = _InteractivityName
            lsInteractivityName = lsInteractivityName.Replace(".", "_")
            lsInteractivityName = lsInteractivityName.Replace("-", "_")

            lsInteractivityName = "Id_" + lsInteractivityName.Replace(" ", "_")

            'Loading the published interactivity itself (which is in SFO folder) into the html file
            HTMLCode = ""
            HTMLCode = HTMLCode & "<HTML><HEAD>" &
            "<script Language=""Javascript"" src=""" & lassetsPath & _InteractivityName & ".js""></script>" & vbCrLf &
            "<TITLE>" & AppendMsgIfResaleVerExists() & "</TITLE>"
            If (_IsToPublishWithSCORM1_2 = True) Then
                HTMLCode = HTMLCode & "<script Language=""Javascript"" src=""" & lassetsPath & "APIWrapper.js""></script>" & vbCrLf
                HTMLCode = HTMLCode & "<script Language=""Javascript"" src=""" & lassetsPath & "SCOFunctions.js""></script>" & vbCrLf
            ElseIf (_IsToPublishWithSCORM2004 = True) Then
                HTMLCode = HTMLCode & "<script Language=""Javascript"" src=""" & lassetsPath & "APIWrapper2004.js""></script>" & vbCrLf
                HTMLCode = HTMLCode & "<script Language=""Javascript"" src=""" & lassetsPath & "SCOFunctions2004.js""></script>" & vbCrLf
            ElseIf (_IsToPublishWithAICC = True) Then
                HTMLCode = HTMLCode & "<script Language=""Javascript"" src=""" & lassetsPath & "Aicc.js""></script>" & vbCrLf
            End If
            If (GlobalVars.InteractionManager.IsNFR) Then
                If (_IsToPublishWithSCORM1_2 = True) Or (_IsToPublishWithSCORM2004 = True) Then
                    HTMLCode = HTMLCode & "</HEAD><BODY onLoad=""javascript:NFRMessage();loadPage();"" onunload=""javascript:unloadPage();"">"
                Else
                    HTMLCode = HTMLCode & "</HEAD><BODY onLoad=NFRMessage()>"
                End If
            Else
                If (_IsToPublishWithSCORM1_2 = True) Or (_IsToPublishWithSCORM2004 = True) Then
                    HTMLCode = HTMLCode & "</HEAD><BODY onload=""javascript:loadPage();"" onunload=""javascript:unloadPage();"">"
                Else
                    HTMLCode = HTMLCode & "</HEAD><BODY>"
                End If
            End If

            HTMLCode = HTMLCode & vbCrLf
            HTMLCode = HTMLCode & "<SCRIPT LANGUAGE=JavaScript>" & vbCrLf
            HTMLCode = HTMLCode & "<!--" & vbCrLf
            HTMLCode = HTMLCode & "if (navigator.appName && navigator.appName.indexOf(""Microsoft"") != -1 &&" & vbCrLf
            HTMLCode = HTMLCode & "navigator.userAgent.indexOf(""Windows"") != -1 && navigator.userAgent.indexOf(""Windows 3.1"") == -1) {" & vbCrLf
            HTMLCode = HTMLCode & "document.write('<SCRIPT LANGUAGE=VBScript\> \n');" & vbCrLf
            HTMLCode = HTMLCode & "document.write('on error resume next \n');" & vbCrLf
            HTMLCode = HTMLCode & "document.write('Sub " & lsInteractivityName & "_FSCommand(ByVal command, ByVal args)\n');" & vbCrLf
            HTMLCode = HTMLCode & "document.write('  call " & lsInteractivityName & "_DoFSCommand(command, args)\n');" & vbCrLf
            HTMLCode = HTMLCode & "document.write('end sub\n');" & vbCrLf
            HTMLCode = HTMLCode & "document.write('</SCRIPT\> \n');" & vbCrLf
            HTMLCode = HTMLCode & "}" & vbCrLf
            HTMLCode = HTMLCode & "//-->" & vbCrLf
            HTMLCode = HTMLCode & "</SCRIPT>" & vbCrLf

            HTMLCode = HTMLCode & "<OBJECT classid=""clsid:D27CDB6E-AE6D-11cf-96B8-444553540000""" & vbCrLf
            HTMLCode = HTMLCode & "codebase = ""http://download.macromedia.com/pub/shockwave/cabs/flash/swflash.cab#version=5,0,0,0""" & vbCrLf

            'Add the parameters
            'Case - InitWindowSize-1
            HTMLCode = HTMLCode & "ID=" & lsInteractivityName & " style=""position:absolute;top:" & _Top & ";left:" & _Left & ";Z-Index:1;"" WIDTH=" & weight & " HEIGHT=" & height & " >" & vbCrLf

            'Case - InitWindowSize-1
            If pbComplianceFlag Then
                ' This file name matches the PublishPath that SFOPublish gives the manager, so
                ' renaming one requires renaming the other.
                HTMLCode = HTMLCode & "<PARAM NAME=movie VALUE=""" & _InteractivityName & ".swf"">" & " <PARAM NAME=quality VALUE=high>" & vbCrLf
            Else
                HTMLCode = HTMLCode & "<PARAM NAME=movie VALUE=""" & _InteractivityName & ".swf"">" & " <PARAM NAME=quality VALUE=high><PARAM NAME=wmode VALUE=transparent>" & vbCrLf
            End If

            HTMLCode = HTMLCode & "<PARAM NAME=""allowScriptAccess"" value=""always"" />"

            If pbComplianceFlag Then
                HTMLCode = HTMLCode & "<EMBED src=""" & _InteractivityName & ".swf"" swLiveConnect=true NAME=" & lsInteractivityName & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"""
                HTMLCode = HTMLCode & " height=" & height & " width=" & weight & " ></EMBED>" & vbCrLf
            Else
                HTMLCode = HTMLCode & "<EMBED src=""" & _InteractivityName & ".swf"" swLiveConnect=true NAME=" & lsInteractivityName & " TYPE=""application/x-shockwave-flash"" PLUGINSPAGE=""http://www.macromedia.com/shockwave/download/index.cgi?P1_Prod_Version=ShockwaveFlash"""
                HTMLCode = HTMLCode & " height=" & height & " width=" & weight & " wmode=transparent ></EMBED>" & vbCrLf
            End If

            HTMLCode = HTMLCode & "</OBJECT></BODY></HTML>" & vbCrLf


            GetHTMLCodeForSFOAndSCORM = HTMLCode

        Catch ex As Exception
            LogException(ex, CLASSNAME & ".GetHTMLCodeForSFOAndSCORM")
        Finally
        End Try
    End Function

End Class
