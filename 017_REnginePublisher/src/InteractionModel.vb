Option Explicit On
Option Strict Off

Imports System.IO
Imports System.Xml
Imports REnginePublisher.Utils

' ==============================================================
' COMPONENT:   REnginePublisher
' DESCRIPTION: The interaction being published. GetDetails reads its settings file (.int);
'              SFOPublish, MFOPublish and HTMLPublish write its single-file Flash, multi-file
'              Flash and HTML5 output under Publish\, HTMLPublishPreview the HTML5 preview under
'              Preview\. The publish plug-ins (001, 008) and the publish dialogs of the program
'              add their tracking files to what these write.
' EXTENDS:     None
' ==============================================================
Public Class InteractionModel

#Region "Constants"
    Private Const CLASSNAME As String = "InteractionModel"
    ''' <summary>
    ''' Names read from the settings file: the Interactivity element carries name and date, its
    ''' first child the movie, definition file, sizes and position.
    ''' </summary>
    Private Const CONST_INTERACTIVITY_ROOT As String = "//Interactivity"
    Private Const CONST_ATTR_NAME As String = "name"
    Private Const CONST_ATTR_DATE As String = "date"
    Private Const CONST_ATTR_SWFNAME As String = "swfName"
    Private Const CONST_ATTR_DLLNAME As String = "dllName"
    Private Const CONST_ATTR_HEIGHT As String = "height"
    Private Const CONST_ATTR_WIDTH As String = "width"
    Private Const CONST_ATTR_LEFT As String = "left"
    Private Const CONST_ATTR_TOP As String = "top"
    Private Const CONST_ATTR_SWFHEIGHT As String = "swfHeight"
    Private Const CONST_ATTR_SWFWIDTH As String = "swfWidth"
    ''' <summary>Tin Can publishing needs an interaction of this version or later.</summary>
    Private Const CONST_TINCAN_VERSION As Double = 7.4
    Private Const CONST_HTML5_PREVIEW_FOLDER As String = "\Preview\HTML5_Publish"
    Private Const CONST_TRACKING_SCRIPT As String = "LMSTracking.js"
    Private Const CONST_NFR_TITLE As String = " - Partner copy; not for resale"
#End Region

#Region "Variables"
    Private _InteractivityName As String = String.Empty
    Private _InteractionName As String = String.Empty
    Private _Date As String
    Private _Path As String
    Private _FolderPath As String = String.Empty
    Private _DLLName As String = String.Empty
    Private _SWFName As String = String.Empty
    Private _OutPutType As String = String.Empty
    Private _Height As Integer
    Private _Width As Integer
    Private _Top As Integer
    Private _Left As Integer
    Private _swfHeight As Integer = 500
    Private _swfWidth As Integer = 780
    Private _PreviewWindowHeight As Integer
    Private _PreviewWindowWidth As Integer
    Private _CustomizedHeight As String
    Private _CustomizedWidth As String
    Private _PublishedOutput As String
    Private _PublishFolderName As String = String.Empty
    Private _AssetsFolderName As String = String.Empty
    Private _IsMediaAssetsInPublishFolder As Boolean = True
    Private _SharedObjectName As String = String.Empty
    Private _TempFolderPath As String
    Private _PackVersion As String
    Private _IsNFR As Boolean
    Private _isPackActivated As Boolean
    Private _isPackInstalled As Boolean
    Private _IsPublishAsAS3 As Boolean
    Private _IsTrackInJavaScript As Boolean
    Private _IsTrackInSharedObject As Boolean
    Private _InteractionManager As New Interaction_Manager
#End Region

#Region "Properties"
    ''' <summary>The settings file (.int) of the interaction; GetDetails reads it.</summary>
    Public Property InteractivityPath() As String
        Get
            Return _Path
        End Get
        Set(ByVal value As String)
            _Path = value
        End Set
    End Property

    ''' <summary>The folder of the settings file; GetDetails sets it from InteractivityPath.</summary>
    Public Property InteractivityFolderPath() As String
        Get
            Return _FolderPath
        End Get
        Set(ByVal value As String)
            _FolderPath = value
        End Set
    End Property

    ''' <summary>The name in the settings file; every published file is named after it.</summary>
    Public ReadOnly Property InteractivityName() As String
        Get
            Return _InteractivityName
        End Get
    End Property

    ''' <summary>The interaction model's name, as its definition file gives it.</summary>
    Public Property InteractionName() As String
        Get
            Return _InteractionName
        End Get
        Set(ByVal value As String)
            _InteractionName = value
        End Set
    End Property

    ''' <summary>The definition file in Activities\, with its compatible extension.</summary>
    Public ReadOnly Property InteractivityDLL() As String
        Get
            Return _DLLName
        End Get
    End Property

    Public ReadOnly Property InteractivitySWF() As String
        Get
            Return _SWFName
        End Get
    End Property

    Public ReadOnly Property OutPutType() As String
        Get
            Return _OutPutType
        End Get
    End Property

    ''' <summary>The view size; Width and Height are the same values under the names the callers use.</summary>
    Public ReadOnly Property InteractivityHeight() As Integer
        Get
            Return _Height
        End Get
    End Property

    Public ReadOnly Property InteractivityWidth() As Integer
        Get
            Return _Width
        End Get
    End Property

    Public ReadOnly Property Height() As Integer
        Get
            Return _Height
        End Get
    End Property

    Public ReadOnly Property Width() As Integer
        Get
            Return _Width
        End Get
    End Property

    Public ReadOnly Property Top() As Integer
        Get
            Return _Top
        End Get
    End Property

    Public ReadOnly Property Left() As Integer
        Get
            Return _Left
        End Get
    End Property

    ''' <summary>The movie's own size; a settings file without it gives 500 by 780.</summary>
    Public ReadOnly Property SwfHeight() As Integer
        Get
            Return _swfHeight
        End Get
    End Property

    Public ReadOnly Property SwfWidth() As Integer
        Get
            Return _swfWidth
        End Get
    End Property

    Public Property PreviewWindowHeight() As Integer
        Get
            Return _PreviewWindowHeight
        End Get
        Set(ByVal value As Integer)
            _PreviewWindowHeight = value
        End Set
    End Property

    Public Property PreviewWindowWidth() As Integer
        Get
            Return _PreviewWindowWidth
        End Get
        Set(ByVal value As Integer)
            _PreviewWindowWidth = value
        End Set
    End Property

    ''' <summary>The size chosen for the HTML5 page; empty or non-numeric means the movie's own size.</summary>
    Public Property CustomizedHeight() As String
        Get
            Return _CustomizedHeight
        End Get
        Set(ByVal value As String)
            _CustomizedHeight = value
        End Set
    End Property

    Public Property CustomizedWidth() As String
        Get
            Return _CustomizedWidth
        End Get
        Set(ByVal value As String)
            _CustomizedWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Set by a caller before publishing, it is the output folder chosen instead of
    ''' Publish\ under the interaction. After a publish it holds the page or movie written,
    ''' which the preview opens.
    ''' </summary>
    Public Property PublishedOutput() As String
        Get
            Return _PublishedOutput
        End Get
        Set(ByVal value As String)
            _PublishedOutput = value
        End Set
    End Property

    ''' <summary>The output folder's name with a leading "\", for example "\SFO_AS2".</summary>
    Public Property PublishFolderName() As String
        Get
            Return _PublishFolderName
        End Get
        Set(ByVal value As String)
            _PublishFolderName = value
        End Set
    End Property

    ''' <summary>The subfolder of the output that holds the media, when not in the output itself.</summary>
    Public Property AssetsFolderName() As String
        Get
            Return _AssetsFolderName
        End Get
        Set(ByVal value As String)
            _AssetsFolderName = value
        End Set
    End Property

    Public Property IsMediaAssetsInPublishFolder() As Boolean
        Get
            Return _IsMediaAssetsInPublishFolder
        End Get
        Set(ByVal value As Boolean)
            _IsMediaAssetsInPublishFolder = value
        End Set
    End Property

    Public Property SharedObjectName() As String
        Get
            Return _SharedObjectName
        End Get
        Set(ByVal value As String)
            _SharedObjectName = value
        End Set
    End Property

    ''' <summary>The editor's working folder, where the HTML5 preview finds unsaved edits.</summary>
    Public Property TempFolderPath() As String
        Get
            Return _TempFolderPath
        End Get
        Set(ByVal value As String)
            _TempFolderPath = value
        End Set
    End Property

    Public Property PackVersion() As String
        Get
            Return _PackVersion
        End Get
        Set(ByVal value As String)
            _PackVersion = value
        End Set
    End Property

    ''' <summary>A not-for-resale licence: the pages carry the partner-copy title and message.</summary>
    Public Property IsNFR() As Boolean
        Get
            Return _IsNFR
        End Get
        Set(ByVal value As Boolean)
            _IsNFR = value
        End Set
    End Property

    ''' <summary>False when the interaction's pack is not activated: ChangeTypeInSmallXml marks it trial.</summary>
    Public Property isPackActivated() As Boolean
        Get
            Return _isPackActivated
        End Get
        Set(ByVal value As Boolean)
            _isPackActivated = value
        End Set
    End Property

    ''' <summary>True when the pack is installed: HTMLPublish may take the HTML5 files from it.</summary>
    Public Property isPackInstalled() As Boolean
        Get
            Return _isPackInstalled
        End Get
        Set(ByVal value As Boolean)
            _isPackInstalled = value
        End Set
    End Property

    ''' <summary>Publish the ActionScript 3 movie, &lt;movie&gt;_AS3.swf, where the interaction has one.</summary>
    Public Property IsPublishAsAS3() As Boolean
        Get
            Return _IsPublishAsAS3
        End Get
        Set(ByVal value As Boolean)
            _IsPublishAsAS3 = value
        End Set
    End Property

    Public Property IsTrackInJavaScript() As Boolean
        Get
            Return _IsTrackInJavaScript
        End Get
        Set(ByVal value As Boolean)
            _IsTrackInJavaScript = value
        End Set
    End Property

    Public Property IsTrackInSharedObject() As Boolean
        Get
            Return _IsTrackInSharedObject
        End Get
        Set(ByVal value As Boolean)
            _IsTrackInSharedObject = value
        End Set
    End Property
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Hands the settings (install folder, interactions folder, application name) to this
    ''' library; its string resources are found through them.
    ''' </summary>
    Public Sub SetINIManager(ByVal pobjINIManager As REnginePathManager.REnginePathManager.INIFile)
        Utils.INIManager = pobjINIManager
    End Sub

    ''' <summary>
    ''' Reads the settings file at InteractivityPath. True when its Interactivity element and the
    ''' element's first child were read. A missing size reads as 0, a missing movie size as 500 by
    ''' 780; a size that is not a number ends the read with False.
    ''' </summary>
    Public Function GetDetails() As Boolean
        Dim lobjXmlDoc As XmlDocument
        Dim lobjInteractivityNode As XmlNode
        Dim lobjSettingsNode As XmlNode
        Try
            lobjXmlDoc = New XmlDocument
            lobjXmlDoc.XmlResolver = Nothing
            lobjXmlDoc.Load(_Path)
            lobjInteractivityNode = lobjXmlDoc.DocumentElement.SelectSingleNode(CONST_INTERACTIVITY_ROOT)
            If lobjInteractivityNode Is Nothing OrElse lobjInteractivityNode.ChildNodes(0) Is Nothing Then
                Return False
            End If
            lobjSettingsNode = lobjInteractivityNode.ChildNodes(0)

            _InteractivityName = GetAttributeValue(lobjInteractivityNode, CONST_ATTR_NAME)
            _Date = GetAttributeValue(lobjInteractivityNode, CONST_ATTR_DATE)
            ' "C:\Work\Quiz\Quiz.int" gives the folder "C:\Work\Quiz".
            _FolderPath = _Path.Substring(0, _Path.LastIndexOf("\"))
            _SWFName = GetAttributeValue(lobjSettingsNode, CONST_ATTR_SWFNAME)
            _DLLName = GetAttributeValue(lobjSettingsNode, CONST_ATTR_DLLNAME)
            If _DLLName <> "" Then
                _DLLName = GetIDXWithCompatibleExtension(_FolderPath, _DLLName, _Path)
            End If
            _Height = GetSize(lobjSettingsNode, CONST_ATTR_HEIGHT, 0)
            _Width = GetSize(lobjSettingsNode, CONST_ATTR_WIDTH, 0)
            _Left = GetSize(lobjSettingsNode, CONST_ATTR_LEFT, 0)
            _Top = GetSize(lobjSettingsNode, CONST_ATTR_TOP, 0)
            _swfHeight = GetSize(lobjSettingsNode, CONST_ATTR_SWFHEIGHT, 500)
            _swfWidth = GetSize(lobjSettingsNode, CONST_ATTR_SWFWIDTH, 780)

            _OutPutType = _InteractionManager.GetOutputType(GetActivitiesPath(_DLLName))
            _InteractionName = _InteractionManager.GetInteractionName(GetActivitiesPath(_DLLName))
            _SharedObjectName = _InteractionManager.GetSharedObjectName(GetActivitiesPath(_InteractivityName & ".xml"))
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".GetDetails")
            Return False
        Finally
            lobjXmlDoc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Tin Can output is offered for interactions whose definition file is version 7.4 or later.
    ''' </summary>
    Public Function checkIfTincanEnabled() As Boolean
        Try
            _InteractionManager.GetPackName(GetActivitiesPath(_DLLName))
            Return _InteractionManager.lsInteractionVersion >= CONST_TINCAN_VERSION
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".checkIfTincanEnabled")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the licence type into the interaction node ("type") of the interaction's XML files,
    ''' &lt;name&gt;.xml and &lt;name&gt;_html.xml, which the movie and the HTML5 player read:
    ''' "trial" while the pack is not activated, else "NFR" or "Regular". A file is saved only when
    ''' the type changes.
    ''' </summary>
    Public Sub ChangeTypeInSmallXml()
        Dim lobjSmallXMLDoc As XmlDocument
        Dim lobjInteractionNode As XmlElement
        Dim lstrType As String
        Try
            If Not _isPackActivated Then
                lstrType = "trial"
            ElseIf _IsNFR Then
                lstrType = "NFR"
            Else
                lstrType = "Regular"
            End If
            For Each lstrSmallXML As String In New String() {GetActivitiesPath(_InteractivityName & ".xml"), GetActivitiesPath(_InteractivityName & "_html.xml")}
                If File.Exists(lstrSmallXML) Then
                    lobjSmallXMLDoc = New XmlDocument
                    lobjSmallXMLDoc.XmlResolver = Nothing
                    lobjSmallXMLDoc.Load(lstrSmallXML)
                    lobjInteractionNode = lobjSmallXMLDoc.SelectSingleNode(GetString("INTERACTION_NODE"))
                    If Not lobjInteractionNode Is Nothing AndAlso StrComp(lobjInteractionNode.GetAttribute("type"), lstrType) <> 0 Then
                        lobjInteractionNode.SetAttribute("type", lstrType)
                        lobjSmallXMLDoc.Save(lstrSmallXML)
                    End If
                End If
            Next
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".ChangeTypeInSmallXml")
        Finally
            lobjSmallXMLDoc = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Single-file Flash: the compiler makes &lt;name&gt;.swf of the movie, the definition and
    ''' the media, in a fresh output folder (an earlier one of that name is deleted). Videos are
    ''' copied beside it. True when the movie was written; PublishedOutput then holds its path.
    ''' </summary>
    Public Function SFOPublish(ByVal pstrApplicationName As String) As Boolean
        Dim lobjSFOManager As SFOPublisher.SFOUtility.SFOManager
        Dim lstrPublishFolder As String
        Dim lobjEntry As DictionaryEntry
        Try
            lstrPublishFolder = CreatePublishFolder()
            lobjSFOManager = New SFOPublisher.SFOUtility.SFOManager
            ' For xml output the movie reads <definition>.xml, the plain copy beside the
            ' definition file: "Quiz.idx" gives "Quiz.xml".
            If StrComp(_OutPutType, "XML", CompareMethod.Text) = 0 Then
                lobjSFOManager.IDXPath = GetActivitiesPath(Path.GetFileNameWithoutExtension(_DLLName) & ".xml")
            Else
                lobjSFOManager.IDXPath = GetActivitiesPath(_DLLName)
            End If
            lobjSFOManager.PicsPath = _FolderPath & "\Pics\"
            lobjSFOManager.WavesPath = _FolderPath & "\Waves\"
            lobjSFOManager.VideoPath = _FolderPath & "\Video\"
            lobjSFOManager.FlashPath = GetMoviePath()
            lobjSFOManager.PublishPath = lstrPublishFolder & "\" & _InteractivityName & ".swf"

            _InteractionManager.PopulateCollectionObjectsForSFO(GetActivitiesPath(_DLLName))
            lobjSFOManager.ImagesCollection = _InteractionManager.ImagesCollection
            lobjSFOManager.SoundsCollection = _InteractionManager.SoundsCollection
            lobjSFOManager.VideosCollection = _InteractionManager.VideosCollection
            ' Videos are streamed, not embedded, so they go beside the movie.
            If Not lobjSFOManager.VideosCollection Is Nothing Then
                For Each lobjEntry In lobjSFOManager.VideosCollection
                    CopyIfExists(lobjSFOManager.VideoPath & lobjEntry.Value, lstrPublishFolder & "\" & lobjEntry.Value)
                Next
            End If

            lobjSFOManager.Publish(pstrApplicationName)
            If File.Exists(lobjSFOManager.PublishPath) Then
                _PublishedOutput = lobjSFOManager.PublishPath
                Return True
            End If
            _PublishedOutput = Nothing
            MsgBox(GetString("SFOError"), MsgBoxStyle.Critical, pstrApplicationName)
            Return False
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".SFOPublish")
            _PublishedOutput = Nothing
            Return False
        Finally
            lobjSFOManager = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Multi-file Flash: a fresh output folder with &lt;name&gt;.html, and in the assets folder
    ''' (or the output itself) &lt;name&gt;.js, the movie, the definition or its XML and the media
    ''' it uses. The script passes these paths to the movie and, as IsTrackInJavaScript or
    ''' IsTrackInSharedObject say, the tracking mode. PublishedOutput then holds the page's path.
    ''' </summary>
    Public Function MFOPublish() As Boolean
        Dim lstrPublishFolder As String
        Dim lstrAssetsFolder As String
        Dim lstrAssetsPath As String
        Dim lobjWriter As StreamWriter
        Try
            lstrPublishFolder = CreatePublishFolder()
            If _IsMediaAssetsInPublishFolder Or String.IsNullOrEmpty(_AssetsFolderName) Then
                lstrAssetsFolder = lstrPublishFolder
                lstrAssetsPath = ""
            Else
                lstrAssetsFolder = lstrPublishFolder & "\" & _AssetsFolderName
                Directory.CreateDirectory(lstrAssetsFolder)
                lstrAssetsPath = _AssetsFolderName & "/"
            End If

            CopyIfExists(GetMoviePath(), lstrAssetsFolder & "\" & _SWFName)
            If StrComp(_OutPutType, "XML", CompareMethod.Text) = 0 Then
                CopyIfExists(GetActivitiesPath(_InteractivityName & ".xml"), lstrAssetsFolder & "\" & _InteractivityName & ".xml")
            Else
                CopyIfExists(GetActivitiesPath(_DLLName), lstrAssetsFolder & "\" & _DLLName)
            End If
            CopyMedia(lstrAssetsFolder)

            lobjWriter = New StreamWriter(lstrAssetsFolder & "\" & _InteractivityName & ".js", False, System.Text.Encoding.UTF8)
            lobjWriter.WriteLine(GetJSFileCode(lstrAssetsPath))
            lobjWriter.Close()
            lobjWriter = New StreamWriter(lstrPublishFolder & "\" & _InteractivityName & ".html", False, System.Text.Encoding.UTF8)
            lobjWriter.WriteLine(GetHTMLCode(lstrAssetsPath))
            lobjWriter.Close()

            _PublishedOutput = lstrPublishFolder & "\" & _InteractivityName & ".html"
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".MFOPublish")
            Return False
        Finally
            If Not lobjWriter Is Nothing Then
                lobjWriter.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' HTML5: a fresh output folder with the interaction's HTML5 player files, its XML, the media
    ''' it uses, the tracking script and &lt;name&gt;.html. PublishedOutput then holds the page.
    ''' </summary>
    Public Function HTMLPublish() As Boolean
        Dim lstrPublishFolder As String
        Try
            lstrPublishFolder = CreatePublishFolder()
            If WriteHTML5Output(lstrPublishFolder, GetActivitiesPath(_InteractivityName)) Then
                _PublishedOutput = lstrPublishFolder & "\" & _InteractivityName & ".html"
                Return True
            End If
            Return False
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".HTMLPublish")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The HTML5 page for the editor's preview, in Preview\HTML5_Publish under the interaction.
    ''' With pbRefresh the interaction's XML is the editor's unsaved copy (trial.xml in
    ''' TempFolderPath), otherwise the saved one.
    ''' </summary>
    Public Function HTMLPublishPreview(ByVal pbRefresh As Boolean) As Boolean
        Dim lstrPreviewFolder As String
        Try
            lstrPreviewFolder = _FolderPath & CONST_HTML5_PREVIEW_FOLDER
            If Directory.Exists(lstrPreviewFolder) Then
                Directory.Delete(lstrPreviewFolder, True)
            End If
            Directory.CreateDirectory(lstrPreviewFolder)
            If pbRefresh Then
                Return WriteHTML5Output(lstrPreviewFolder, _TempFolderPath & "\trial")
            End If
            Return WriteHTML5Output(lstrPreviewFolder, GetActivitiesPath(_InteractivityName))
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".HTMLPublishPreview")
            Return False
        End Try
    End Function

#End Region

#Region "Private Methods"

    Private Function GetActivitiesPath(ByVal pstrFileName As String) As String
        Return _FolderPath & "\Activities\" & pstrFileName
    End Function

    Private Function GetAttributeValue(ByVal pobjNode As XmlNode, ByVal pstrName As String) As String
        If pobjNode.Attributes(pstrName) Is Nothing Then
            Return ""
        End If
        Return pobjNode.Attributes(pstrName).Value
    End Function

    ''' <summary>A missing attribute gives pintDefault, an empty one 0.</summary>
    Private Function GetSize(ByVal pobjNode As XmlNode, ByVal pstrName As String, ByVal pintDefault As Integer) As Integer
        If pobjNode.Attributes(pstrName) Is Nothing Then
            Return pintDefault
        End If
        If pobjNode.Attributes(pstrName).Value = "" Then
            Return 0
        End If
        Return CInt(pobjNode.Attributes(pstrName).Value)
    End Function

    ''' <summary>
    ''' The movie to publish: for AS3, &lt;movie&gt;_AS3.swf where the interaction has it.
    ''' </summary>
    Private Function GetMoviePath() As String
        Dim lstrAS3Movie As String
        If _IsPublishAsAS3 Then
            lstrAS3Movie = GetActivitiesPath(Path.GetFileNameWithoutExtension(_SWFName) & AS3AppendString & Path.GetExtension(_SWFName))
            If File.Exists(lstrAS3Movie) Then
                Return lstrAS3Movie
            End If
        End If
        Return GetActivitiesPath(_SWFName)
    End Function

    ''' <summary>
    ''' The output folder, emptied: PublishedOutput when a caller chose one, else
    ''' Publish&lt;PublishFolderName&gt; under the interaction.
    ''' </summary>
    Private Function CreatePublishFolder() As String
        Dim lstrPublishFolder As String
        If String.IsNullOrEmpty(_PublishedOutput) Then
            lstrPublishFolder = _FolderPath & "\Publish" & _PublishFolderName
        Else
            lstrPublishFolder = _PublishedOutput
        End If
        If Directory.Exists(lstrPublishFolder) Then
            Directory.Delete(lstrPublishFolder, True)
        End If
        Directory.CreateDirectory(lstrPublishFolder)
        Return lstrPublishFolder
    End Function

    Private Sub CopyIfExists(ByVal pstrSource As String, ByVal pstrTarget As String)
        If File.Exists(pstrSource) Then
            File.Copy(pstrSource, pstrTarget, True)
        End If
    End Sub

    ''' <summary>
    ''' Copies the pictures, sounds and videos the definition file names from Pics\, Waves\ and
    ''' Video\ into pstrTargetFolder.
    ''' </summary>
    Private Sub CopyMedia(ByVal pstrTargetFolder As String)
        Dim lobjEntry As DictionaryEntry
        _InteractionManager.PopulateCollectionObjectsForSFO(GetActivitiesPath(_DLLName))
        If _InteractionManager.ImagesCollection Is Nothing Then
            Exit Sub
        End If
        For Each lobjEntry In _InteractionManager.ImagesCollection
            If lobjEntry.Value <> "" Then CopyIfExists(_FolderPath & "\Pics\" & lobjEntry.Value, pstrTargetFolder & "\" & lobjEntry.Value)
        Next
        For Each lobjEntry In _InteractionManager.SoundsCollection
            CopyIfExists(_FolderPath & "\Waves\" & lobjEntry.Value, pstrTargetFolder & "\" & lobjEntry.Value)
        Next
        For Each lobjEntry In _InteractionManager.VideosCollection
            If lobjEntry.Value <> "" Then CopyIfExists(_FolderPath & "\Video\" & lobjEntry.Value, pstrTargetFolder & "\" & lobjEntry.Value)
        Next
    End Sub

    ''' <summary>
    ''' Writes the HTML5 output into pstrFolder: the player files, the interaction's XML as
    ''' &lt;name&gt;.xml (from pstrXmlBase_html.xml, or pstrXmlBase.xml when there is no HTML5
    ''' variant), the media, LMSTracking.js and &lt;name&gt;.html. The player files come from the
    ''' interaction's own Html5 folder, or from its pack's HTML5 folder when the pack is installed
    ''' and the interaction has none.
    ''' </summary>
    Private Function WriteHTML5Output(ByVal pstrFolder As String, ByVal pstrXmlBase As String) As Boolean
        Dim lstrPlayerFolder As String
        Dim lstrPackFolder As String
        Dim lobjWriter As StreamWriter
        Try
            lstrPlayerFolder = _FolderPath & "\Html5"
            If Not Directory.Exists(lstrPlayerFolder) And _isPackInstalled Then
                lstrPackFolder = INIManager.InteractivitesFolder & "\" & _InteractionManager.GetPackName(GetActivitiesPath(_DLLName)) & "\HTML5\" & Path.GetFileNameWithoutExtension(_SWFName)
                If Directory.Exists(lstrPackFolder) Then
                    lstrPlayerFolder = lstrPackFolder
                End If
            End If
            ' The player's files go flat into the output, as the interaction's own Html5 folder
            ' holds them.
            If Directory.Exists(lstrPlayerFolder) Then
                For Each lstrFile As String In Directory.GetFiles(lstrPlayerFolder, "*", SearchOption.AllDirectories)
                    File.Copy(lstrFile, pstrFolder & "\" & Path.GetFileName(lstrFile), True)
                Next
            End If
            If File.Exists(pstrXmlBase & "_html.xml") Then
                File.Copy(pstrXmlBase & "_html.xml", pstrFolder & "\" & _InteractivityName & ".xml", True)
            Else
                CopyIfExists(pstrXmlBase & ".xml", pstrFolder & "\" & _InteractivityName & ".xml")
            End If
            CopyMedia(pstrFolder)
            CopyIfExists(AppDomain.CurrentDomain.BaseDirectory & "Publish\Template\" & CONST_TRACKING_SCRIPT, pstrFolder & "\" & CONST_TRACKING_SCRIPT)

            lobjWriter = New StreamWriter(pstrFolder & "\" & _InteractivityName & ".html", False, System.Text.Encoding.UTF8)
            lobjWriter.Write(GetHTML5Code(pstrFolder))
            lobjWriter.Close()
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".WriteHTML5Output")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The HTML5 page: it loads the player's style sheets and scripts found in pstrFolder, names
    ''' the interaction's XML and size, and holds the container the player draws in. The head
    ''' ends in "&lt;/head&gt;" and the body opens as a bare "&lt;body&gt;", where the publish
    ''' plug-ins add their tracking script and handlers.
    ''' </summary>
    Private Function GetHTML5Code(ByVal pstrFolder As String) As String
        Dim lstrHTMLCode As String
        Dim lintWidth As Integer = _swfWidth
        Dim lintHeight As Integer = _swfHeight
        Dim lstrFiles() As String
        If IsNumeric(_CustomizedWidth) And IsNumeric(_CustomizedHeight) Then
            lintWidth = CInt(_CustomizedWidth)
            lintHeight = CInt(_CustomizedHeight)
        End If

        lstrHTMLCode = "<!DOCTYPE html>" & vbCrLf & "<html>" & vbCrLf & "<head>" & vbCrLf
        lstrHTMLCode &= "<meta charset=""utf-8"">" & vbCrLf
        lstrHTMLCode &= "<meta name=""viewport"" content=""width=" & lintWidth & ", height=" & lintHeight & ", initial-scale=1.0"">" & vbCrLf
        lstrHTMLCode &= "<title>" & AppendMsgIfResaleVerExists() & "</title>" & vbCrLf
        lstrFiles = Directory.GetFiles(pstrFolder, "*.css")
        Array.Sort(lstrFiles, StringComparer.Ordinal)
        For Each lstrFile As String In lstrFiles
            lstrHTMLCode &= "<link rel=""stylesheet"" type=""text/css"" href=""" & Path.GetFileName(lstrFile) & """>" & vbCrLf
        Next
        lstrHTMLCode &= "<script type=""text/javascript"">" & vbCrLf
        lstrHTMLCode &= "var xmlPath = """ & _InteractivityName & ".xml"";" & vbCrLf
        lstrHTMLCode &= "var interactionWidth = " & lintWidth & ";" & vbCrLf
        lstrHTMLCode &= "var interactionHeight = " & lintHeight & ";" & vbCrLf
        If _IsNFR Then
            lstrHTMLCode &= "window.addEventListener(""load"", function () { alert(""" & GetString("NFR_Publish_Onload") & """); });" & vbCrLf
        End If
        lstrHTMLCode &= "</script>" & vbCrLf
        ' The tracking script is added by the plug-in that tracks; the player's own scripts
        ' load here.
        lstrFiles = Directory.GetFiles(pstrFolder, "*.js")
        Array.Sort(lstrFiles, StringComparer.Ordinal)
        For Each lstrFile As String In lstrFiles
            If StrComp(Path.GetFileName(lstrFile), CONST_TRACKING_SCRIPT, CompareMethod.Text) <> 0 Then
                lstrHTMLCode &= "<script src=""" & Path.GetFileName(lstrFile) & """ type=""text/javascript""></script>" & vbCrLf
            End If
        Next
        lstrHTMLCode &= "</head>" & vbCrLf
        lstrHTMLCode &= "<body>" & vbCrLf
        lstrHTMLCode &= "<div id=""interactionContainer"" style=""position:absolute;top:" & _Top & "px;left:" & _Left & "px;width:" & lintWidth & "px;height:" & lintHeight & "px;""></div>" & vbCrLf
        lstrHTMLCode &= "</body>" & vbCrLf & "</html>" & vbCrLf
        Return lstrHTMLCode
    End Function

    ''' <summary>The page title: the interaction's name, with the partner-copy note under NFR.</summary>
    Private Function AppendMsgIfResaleVerExists() As String
        If _IsNFR Then
            Return _InteractivityName & CONST_NFR_TITLE
        End If
        Return _InteractivityName
    End Function

    ''' <summary>
    ''' The id of the movie on the page: "." "-" and " " become "_" after "Id_", so "Quiz One-2"
    ''' gives "Id_Quiz_One_2". The plug-ins build the same id for the scripts they write.
    ''' </summary>
    Private Function GetMovieId() As String
        Return "Id_" & _InteractivityName.Replace(".", "_").Replace("-", "_").Replace(" ", "_")
    End Function

    ''' <summary>
    ''' &lt;name&gt;.js of a multi-file publish. PassVar&lt;id&gt; hands the movie, on its
    ''' "getvar" command, the definition path, the media paths and the tracking mode as eight
    ''' fields joined by AS3StringSeparator: definition, empty, pictures, sounds, videos, empty,
    ''' empty, tracking mode. Videos are found from the movie, hence "../" before an assets folder.
    ''' JavaScript tracking keeps the movie's score, status, result and maximum in variables.
    ''' </summary>
    Private Function GetJSFileCode(ByVal pstrAssetsPath As String) As String
        Dim lstrJSCode As String
        Dim lstrFlashVar As String
        Dim lstrMovieId As String = GetMovieId()
        Dim lstrVideoPath As String = pstrAssetsPath
        Try
            If pstrAssetsPath <> "" Then
                lstrVideoPath = "../" & pstrAssetsPath
            End If
            If StrComp(_OutPutType, "XML", CompareMethod.Text) = 0 Then
                lstrFlashVar = pstrAssetsPath & _InteractivityName & ".xml"
            Else
                lstrFlashVar = pstrAssetsPath & _DLLName
            End If
            lstrFlashVar &= AS3StringSeparator & AS3StringSeparator & pstrAssetsPath & AS3StringSeparator & pstrAssetsPath & AS3StringSeparator & lstrVideoPath & AS3StringSeparator & AS3StringSeparator & AS3StringSeparator
            If _IsTrackInJavaScript Then
                lstrFlashVar &= GetString("Tracking_HTML")
            ElseIf _IsTrackInSharedObject Then
                lstrFlashVar &= GetString("Tracking_Shared_Object")
            End If

            lstrJSCode = "//********************************************************" & vbCrLf
            lstrJSCode &= "//" & _InteractivityName & vbCrLf
            lstrJSCode &= "//********************************************************" & vbCrLf
            If _IsTrackInJavaScript Then
                lstrJSCode &= "// These variables store the values for output parameters of the interactivity" & vbCrLf
                lstrJSCode &= "var raptivity_score=0;" & vbCrLf
                lstrJSCode &= "var raptivity_completionStatus="""";" & vbCrLf
                lstrJSCode &= "var raptivity_result="""";" & vbCrLf
                lstrJSCode &= "var raptivity_maxscore=0;" & vbCrLf
            End If
            lstrJSCode &= "function PassVar" & lstrMovieId & "()" & vbCrLf
            lstrJSCode &= "{" & vbCrLf
            lstrJSCode &= "try{" & vbCrLf
            lstrJSCode &= "var flashVarString = '" & lstrFlashVar & "';" & vbCrLf
            lstrJSCode &= "window.document." & lstrMovieId & ".getVariablesForAS3(flashVarString);" & vbCrLf
            lstrJSCode &= "}catch(ex){}" & vbCrLf
            lstrJSCode &= "}" & vbCrLf
            lstrJSCode &= "function " & lstrMovieId & "_DoFSCommand(command, args)" & vbCrLf
            lstrJSCode &= "{" & vbCrLf
            lstrJSCode &= "if(command==""getvar"")" & vbCrLf
            lstrJSCode &= "{" & vbCrLf
            lstrJSCode &= "   PassVar" & lstrMovieId & "();" & vbCrLf
            lstrJSCode &= "}" & vbCrLf
            If _IsTrackInJavaScript Then
                lstrJSCode &= "switch(command)" & vbCrLf
                lstrJSCode &= "{" & vbCrLf
                lstrJSCode &= "case ""CompletionStatus"": raptivity_completionStatus = args; break;" & vbCrLf
                lstrJSCode &= "case ""Score"": raptivity_score = args; break;" & vbCrLf
                lstrJSCode &= "case ""Result"": raptivity_result = args; break;" & vbCrLf
                lstrJSCode &= "case ""MaxScore"": raptivity_maxscore = args; break;" & vbCrLf
                lstrJSCode &= "}" & vbCrLf
            End If
            lstrJSCode &= "}" & vbCrLf
            If _IsNFR Then
                lstrJSCode &= "function NFRMessage()" & vbCrLf
                lstrJSCode &= "{" & vbCrLf
                lstrJSCode &= "alert(""" & GetString("NFR_Publish_Onload") & """);" & vbCrLf
                lstrJSCode &= "}" & vbCrLf
            End If
            lstrJSCode &= "function Call_For_External_Interface(command, args) {" & vbCrLf
            lstrJSCode &= lstrMovieId & "_DoFSCommand(command, args);" & vbCrLf
            lstrJSCode &= "}" & vbCrLf
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".GetJSFileCode")
            lstrJSCode = ""
        End Try
        Return lstrJSCode
    End Function

    ''' <summary>
    ''' &lt;name&gt;.html of a multi-file publish: it loads &lt;name&gt;.js and places the movie
    ''' at its position in its own size. Internet Explorer's player raises &lt;id&gt;_FSCommand
    ''' into VBScript, which the written bridge hands to the script's &lt;id&gt;_DoFSCommand.
    ''' </summary>
    Private Function GetHTMLCode(ByVal pstrAssetsPath As String) As String
        Dim lstrHTMLCode As String
        Dim lstrMovieId As String = GetMovieId()
        Dim lstrMovie As String = pstrAssetsPath & _SWFName
        Try
            lstrHTMLCode = "<HTML><HEAD>"
            lstrHTMLCode &= "<script Language=""Javascript"" src=""" & pstrAssetsPath & _InteractivityName & ".js""></script>" & vbCrLf
            lstrHTMLCode &= "<TITLE>" & AppendMsgIfResaleVerExists() & "</TITLE>"
            If _IsNFR Then
                lstrHTMLCode &= "</HEAD><BODY onLoad=NFRMessage() style=""background-color:#c0c0c0"">" & vbCrLf
            Else
                lstrHTMLCode &= "</HEAD><BODY style=""background-color:#c0c0c0"">" & vbCrLf
            End If
            lstrHTMLCode &= "<SCRIPT LANGUAGE=JavaScript>" & vbCrLf
            lstrHTMLCode &= "<!--" & vbCrLf
            lstrHTMLCode &= "if (navigator.appName && navigator.appName.indexOf(""Microsoft"") != -1 &&" & vbCrLf
            lstrHTMLCode &= "navigator.userAgent.indexOf(""Windows"") != -1 && navigator.userAgent.indexOf(""Windows 3.1"") == -1) {" & vbCrLf
            lstrHTMLCode &= "document.write('<SCRIPT LANGUAGE=VBScript\> \n');" & vbCrLf
            lstrHTMLCode &= "document.write('on error resume next \n');" & vbCrLf
            lstrHTMLCode &= "document.write('Sub " & lstrMovieId & "_FSCommand(ByVal command, ByVal args)\n');" & vbCrLf
            lstrHTMLCode &= "document.write('  call " & lstrMovieId & "_DoFSCommand(command, args)\n');" & vbCrLf
            lstrHTMLCode &= "document.write('end sub\n');" & vbCrLf
            lstrHTMLCode &= "document.write('</SCRIPT\> \n');" & vbCrLf
            lstrHTMLCode &= "}" & vbCrLf
            lstrHTMLCode &= "//-->" & vbCrLf
            lstrHTMLCode &= "</SCRIPT>" & vbCrLf
            lstrHTMLCode &= "<OBJECT classid=""clsid:D27CDB6E-AE6D-11cf-96B8-444553540000""" & vbCrLf
            lstrHTMLCode &= "ID=" & lstrMovieId & " style=""position:absolute;top:" & _Top & ";left:" & _Left & ";Z-Index:1;"" WIDTH=" & _swfWidth & " HEIGHT=" & _swfHeight & " >" & vbCrLf
            lstrHTMLCode &= "<PARAM NAME=movie VALUE=""" & lstrMovie & """> <PARAM NAME=quality VALUE=high><PARAM NAME=wmode VALUE=transparent>" & vbCrLf
            lstrHTMLCode &= "<PARAM NAME=""allowScriptAccess"" value=""always"" />"
            lstrHTMLCode &= "<EMBED src=""" & lstrMovie & """ swLiveConnect=true NAME=" & lstrMovieId & " TYPE=""application/x-shockwave-flash"" height=" & _swfHeight & " width=" & _swfWidth & " wmode=transparent allowScriptAccess=""always""></EMBED>" & vbCrLf
            lstrHTMLCode &= "</OBJECT></BODY></HTML>" & vbCrLf
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".GetHTMLCode")
            lstrHTMLCode = ""
        End Try
        Return lstrHTMLCode
    End Function

#End Region

End Class
