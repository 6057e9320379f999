' Reads interaction definition XML files, which may be stored encrypted, and extracts root-level
' settings and the media files an interaction depends on. Most readers go through LoadXML, which
' decrypts when needed and returns Nothing on any failure, so each public getter falls back to an
' empty string, False, zero or Nothing instead of raising. PopulateCollectionObjectsForSFO resets
' the three shared ArrayLists. CollectParameterList and CollectAttributeList then walk the
' parameter tree recursively and fill those lists with name-to-file DictionaryEntry pairs.
' GetResourcesForInteractivity instead returns a fresh list of ResourceInfo objects found anywhere
' in the document, and GetPackName also sets the public version and HTML5 fields as a side effect.
' Errors are logged through LogException with an "Interaction_Manager.Method" tag.
Option Explicit On
Option Strict Off
Imports System
Imports System.IO
Imports REnginePublisher.Utils

Imports Microsoft.VisualBasic
Imports System.Xml


''' <summary>
''' Keeps no document between calls: each getter loads the file again, so repeated calls on one file
''' re-read it and, when it is encrypted, decrypt it again.
''' </summary>
Public Class Interaction_Manager


#Region "The Constants/ Globals/ Class Variables"


#Region "Constants"

    ''' <summary>
    ''' Prefix for the location tag passed to LogException, joined as CLASSNAME &amp; "." &amp;
    ''' method name.
    ''' </summary>
    Const CLASSNAME As String = "Interaction_Manager"

#End Region


#Region "Declarations"


#End Region

    ''' <summary>
    ''' PopulateCollectionObjectsForSFO fills this with DictionaryEntry items. Each key is the
    ''' parameter name plus any collection suffix, and each value is the image file name cut at the
    ''' first '*'. It is Nothing until that call or the ImagesCollection setter runs.
    ''' </summary>
    Private ObjCollIDXImages As ArrayList
    ''' <summary>
    ''' Sound entries, keyed like the images, kept only when the value contains ".mp3".
    ''' </summary>
    Private ObjCollIDXSounds As ArrayList
    ''' <summary>
    ''' Receives Video, FlashInteractivity and PdfFile entries alike, all keyed the same way as the
    ''' images.
    ''' </summary>
    Private ObjCollSWFVideos As ArrayList


    ''' <summary>
    ''' Backing field for IsNFR; no method in this class reads it.
    ''' </summary>
    Private mbNFR As Boolean

    ''' <summary>
    ''' GetPackName sets this from the root "version" attribute, or to 0.0 when that attribute is
    ''' absent. It keeps its last value until GetPackName runs again.
    ''' </summary>
    Public lsInteractionVersion As Double

    ''' <summary>
    ''' GetPackName sets this from the root "ishtml5enabled" attribute, or to False when that
    ''' attribute is absent.
    ''' </summary>
    Public isHTML5Enabled As Boolean

#End Region


#Region "The Properties"

    ''' <summary>
    ''' Plain pass-through to mgstrPicturePath; none of the methods here read it, and the sound and
    ''' video path properties below work the same way.
    ''' </summary>
    Public Property PictureFilesPath() As String
        Get
            Return mgstrPicturePath
        End Get
        Set(ByVal Value As String)
            mgstrPicturePath = Value
        End Set
    End Property


    Public Property SoundFilesPath() As String
        Get
            Return mgstrSoundPath
        End Get
        Set(ByVal Value As String)
            mgstrSoundPath = Value
        End Set
    End Property

    Public Property VideoFilesPath() As String
        Get
            Return mgstrVideoPath
        End Get
        Set(ByVal Value As String)
            mgstrVideoPath = Value
        End Set
    End Property


    Public Property IsNFR() As Boolean
        Get
            Return mbNFR
        End Get
        Set(ByVal Value As Boolean)
            mbNFR = Value
        End Set
    End Property

#End Region

#Region "COLLECTION Properties"

    ''' <summary>
    ''' Returns the shared list itself, and CollectParameterList adds to it through this property. A
    ''' list assigned here is replaced by the next PopulateCollectionObjectsForSFO call.
    ''' </summary>
    Public Property ImagesCollection() As ArrayList
        Get
            Return ObjCollIDXImages
        End Get

        Set(ByVal Value As ArrayList)
            ObjCollIDXImages = Value
        End Set
    End Property
    Public Property SoundsCollection() As ArrayList
        Get
            Return ObjCollIDXSounds
        End Get

        Set(ByVal Value As ArrayList)
            ObjCollIDXSounds = Value
        End Set
    End Property
    Public Property VideosCollection() As ArrayList
        Get
            Return ObjCollSWFVideos
        End Get

        Set(ByVal Value As ArrayList)
            ObjCollSWFVideos = Value
        End Set
    End Property


#End Region

#Region "Private Methods"


#End Region


#Region "The Methods"

    ''' <summary>
    ''' Updates the trackingThrough and SharedObjectName attributes on the node found through the
    ''' INTERACTION_NODE lookup. The file is saved only if at least one value actually changed, so
    ''' an unchanged file is not rewritten. Missing attributes are not created. The file is loaded
    ''' as plain XML, without the encryption check that LoadXML performs.
    ''' </summary>
    Public Sub UpdateSmallXMLFile(ByVal lsSmallXMLFilePath As String, ByVal lsTrackingThrough As String, ByVal lsSharedObjectName As String)
        Dim bIsValueUpdated As Boolean

        Dim lobjSmallXMLDoc As XmlDocument
        Dim lobjInteractionNode As XmlNode

        Dim lobjXmlAttrib As XmlAttribute

        Try

            lobjSmallXMLDoc = New XmlDocument
            ' With no resolver, the loader does not fetch external DTDs or entities that the file
            ' refers to.
            lobjSmallXMLDoc.XmlResolver = Nothing
            lobjSmallXMLDoc.Load(lsSmallXMLFilePath)
            If Not IsNothing(lobjSmallXMLDoc) Then

                lobjInteractionNode = lobjSmallXMLDoc.SelectSingleNode(GetString("INTERACTION_NODE"))
                If Not IsNothing(lobjInteractionNode) Then

                    lobjXmlAttrib = lobjInteractionNode.Attributes("trackingThrough")

                    If Not IsNothing(lobjXmlAttrib) Then
                        ' StrComp uses the default binary comparison here, so it is
                        ' case-sensitive: "Cookie" against "cookie" counts as a change and
                        ' triggers a save.
                        If StrComp(lobjXmlAttrib.Value, lsTrackingThrough) <> 0 Then
                            lobjXmlAttrib.Value = lsTrackingThrough
                            bIsValueUpdated = True
                        End If

                    End If

                    lobjXmlAttrib = lobjInteractionNode.Attributes("SharedObjectName")

                    If Not IsNothing(lobjXmlAttrib) Then
                        If StrComp(lobjXmlAttrib.Value, lsSharedObjectName) <> 0 Then
                            lobjXmlAttrib.Value = lsSharedObjectName
                            bIsValueUpdated = True
                        End If
                    End If

                End If
            End If
            ' Stays False when the node or both attributes are missing or already match, and also
            ' when loading throws, because the Catch skips this line.
            If bIsValueUpdated Then
                lobjSmallXMLDoc.Save(lsSmallXMLFilePath)
            End If
        Catch loExp As Exception
            LogException(loExp, CLASSNAME & "." & "UpdateSmallXMLFile")
        Finally
            lobjSmallXMLDoc = Nothing
            lobjInteractionNode = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Returns the root element's name attribute, or an empty string when the attribute is missing
    ''' or LoadXML gives back Nothing. Any exception is logged and the function falls through to
    ''' return Nothing.
    ''' </summary>
    Public Function GetInteractionName(ByVal pstrXmlFileName As String) As String
        Dim lstrInteractionName As String = ""
        Dim lobXmlDoc As XmlDocument

        Try
            lobXmlDoc = LoadXML(pstrXmlFileName)

            If Not IsNothing(lobXmlDoc) Then

                If lobXmlDoc.DocumentElement.Attributes("name") IsNot Nothing Then
                    lstrInteractionName = lobXmlDoc.DocumentElement.Attributes("name").Value

                Else
                    lstrInteractionName = ""
                End If
            End If

            Return lstrInteractionName
        Catch loExp As Exception
            LogException(loExp, CLASSNAME & "." & "GetInteractionName")
        Finally
            lobXmlDoc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Central loader for most readers here. It decrypts through FusionCryptography.DecryptIDX when
    ''' CheckIfEncrypted reports the file as encrypted, and otherwise loads the file directly.
    ''' Nothing and "" compare equal in VB, so both take the throw branch. That throw, like any load
    ''' or decrypt failure, is logged, and the function then returns Nothing, which is why callers
    ''' test the result with IsNothing.
    ''' </summary>
    Private Function LoadXML(ByVal pstrXMLFileName As String) As XmlDocument

        Dim objXMLDOM As XmlDocument
        Dim lobjFusionCryptoLayer As FusionCryptoLayer.FusionCryptography
        Try
            If pstrXMLFileName <> "" Then
                objXMLDOM = New XmlDocument
                objXMLDOM.XmlResolver = Nothing
                lobjFusionCryptoLayer = New FusionCryptoLayer.FusionCryptography
                If Not IsNothing(lobjFusionCryptoLayer) Then
                    If CheckIfEncrypted(pstrXMLFileName) Then
                        ' Decryption yields XML text, so it is parsed with LoadXml rather than
                        ' read from the path with Load.
                        Dim lstrXML As String = lobjFusionCryptoLayer.DecryptIDX(pstrXMLFileName)
                        objXMLDOM.LoadXml(lstrXML)
                    Else
                        objXMLDOM.Load(pstrXMLFileName)
                    End If
                Else
                    Exit Function
                End If
            Else
                Throw New Exception("xmlPath can not be null")
            End If

            Return objXMLDOM
        Catch loExp As Exception
            LogException(loExp, CLASSNAME & "." & "LoadXML")
        Finally
            If Not IsNothing(lobjFusionCryptoLayer) Then
                lobjFusionCryptoLayer = Nothing
            End If

        End Try
    End Function

    ''' <summary>
    ''' Builds a new list of ResourceInfo objects for every Parameter and Attribute element anywhere
    ''' in the document whose type is Image, SnapControl, Sound, Video, FlashInteractivity or
    ''' PdfFile. Entries are added in that type order, with Parameter matches before Attribute
    ''' matches within each type. Duplicates are kept. Returns Nothing when the file cannot be
    ''' loaded or a later step throws.
    ''' </summary>
    Public Function GetResourcesForInteractivity(ByVal pstrXmlFileName As String) As ArrayList

        Dim lobjXmlNodes As XmlNodeList
        Dim lobXmlDoc As XmlDocument
        Dim lobjXmlResources As ArrayList = Nothing
        Try
            lobXmlDoc = LoadXML(pstrXmlFileName)
            If Not IsNothing(lobXmlDoc) Then
                ''='''''''''''''''''''''''''''''
                'Load the Images
                lobjXmlNodes = lobXmlDoc.SelectNodes("//Parameter[@type='Image']")
                ' Only the first of these checks creates the list; each later check finds it
                ' already set.
                If IsNothing(lobjXmlResources) Then
                    lobjXmlResources = New ArrayList
                End If
                GetResources("Image", lobjXmlNodes, lobjXmlResources)
                lobjXmlNodes = Nothing
                lobjXmlNodes = lobXmlDoc.SelectNodes("//Attribute[@type='Image']")
                If IsNothing(lobjXmlResources) Then
                    lobjXmlResources = New ArrayList
                End If
                GetResources("Image", lobjXmlNodes, lobjXmlResources)
                lobjXmlNodes = Nothing

                'Load the SnapControls
                lobjXmlNodes = lobXmlDoc.SelectNodes("//Parameter[@type='SnapControl']")
                If IsNothing(lobjXmlResources) Then
                    lobjXmlResources = New ArrayList
                End If
                GetResources("SnapControl", lobjXmlNodes, lobjXmlResources)
                lobjXmlNodes = Nothing
                lobjXmlNodes = lobXmlDoc.SelectNodes("//Attribute[@type='SnapControl']")
                If IsNothing(lobjXmlResources) Then
                    lobjXmlResources = New ArrayList
                End If
                GetResources("SnapControl", lobjXmlNodes, lobjXmlResources)
                lobjXmlNodes = Nothing
                ''='''''''''''''''''''''''''''''

                'Load the sound
                lobjXmlNodes = lobXmlDoc.SelectNodes("//Parameter[@type='Sound']")
                If IsNothing(lobjXmlResources) Then
                    lobjXmlResources = New ArrayList
                End If
                GetResources("Sound", lobjXmlNodes, lobjXmlResources)
                lobjXmlNodes = Nothing
                lobjXmlNodes = lobXmlDoc.SelectNodes("//Attribute[@type='Sound']")
                If IsNothing(lobjXmlResources) Then
                    lobjXmlResources = New ArrayList
                End If
                GetResources("Sound", lobjXmlNodes, lobjXmlResources)
                lobjXmlNodes = Nothing

                'Load the Video
                lobjXmlNodes = lobXmlDoc.SelectNodes("//Parameter[@type='Video']")
                If IsNothing(lobjXmlResources) Then
                    lobjXmlResources = New ArrayList
                End If
                GetResources("Video", lobjXmlNodes, lobjXmlResources)
                lobjXmlNodes = Nothing
                lobjXmlNodes = lobXmlDoc.SelectNodes("//Attribute[@type='Video']")
                If IsNothing(lobjXmlResources) Then
                    lobjXmlResources = New ArrayList
                End If
                GetResources("Video", lobjXmlNodes, lobjXmlResources)
                lobjXmlNodes = Nothing

                'Load the FlashInteractivity
                lobjXmlNodes = lobXmlDoc.SelectNodes("//Parameter[@type='FlashInteractivity']")
                If IsNothing(lobjXmlResources) Then
                    lobjXmlResources = New ArrayList
                End If
                GetResources("FlashInteractivity", lobjXmlNodes, lobjXmlResources)
                lobjXmlNodes = Nothing
                lobjXmlNodes = lobXmlDoc.SelectNodes("//Attribute[@type='FlashInteractivity']")
                If IsNothing(lobjXmlResources) Then
                    lobjXmlResources = New ArrayList
                End If
                GetResources("FlashInteractivity", lobjXmlNodes, lobjXmlResources)
                lobjXmlNodes = Nothing

                'Load the PDF
                lobjXmlNodes = lobXmlDoc.SelectNodes("//Parameter[@type='PdfFile']")
                If IsNothing(lobjXmlResources) Then
                    lobjXmlResources = New ArrayList
                End If
                GetResources("PdfFile", lobjXmlNodes, lobjXmlResources)
                lobjXmlNodes = Nothing
                lobjXmlNodes = lobXmlDoc.SelectNodes("//Attribute[@type='PdfFile']")
                If IsNothing(lobjXmlResources) Then
                    lobjXmlResources = New ArrayList
                End If
                GetResources("PdfFile", lobjXmlNodes, lobjXmlResources)
                lobjXmlNodes = Nothing

            End If

            Return lobjXmlResources
        Catch loExp As Exception
            LogException(loExp, CLASSNAME & "." & "GetResourcesForInteractivity")
        Finally
            ' Clearing these locals does not affect the caller, because Return has already taken
            ' the list reference before Finally runs.
            If Not IsNothing(lobjXmlNodes) Then
                lobjXmlNodes = Nothing
            End If
            If Not IsNothing(lobjXmlResources) Then
                lobjXmlResources = Nothing
            End If
            If Not IsNothing(lobXmlDoc) Then
                lobXmlDoc = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Appends one ResourceInfo, tagged with pstrResourceType, for each node that has a non-empty
    ''' value attribute, and returns True if at least one was added. For Image and SnapControl,
    ''' matched case-insensitively, the value is cut at the first '*', so "bg.png*400*300" becomes
    ''' "bg.png". Unlike CollectParameterList, Sound values are not filtered by ".mp3". On an
    ''' exception it logs and returns False, and earlier additions stay in the list.
    ''' </summary>
    Private Function GetResources(ByVal pstrResourceType As String, ByRef pxmlResourceList As XmlNodeList, ByRef pobjResourceList As ArrayList) As Boolean
        Dim lobjXMLNode As XmlNode
        Dim lobjResInfo As ResourceInfo
        Dim bIsFound As Boolean
        Dim lstrResourceName As String

        Try
            bIsFound = False
            For Each lobjXMLNode In pxmlResourceList


                If Not IsNothing(lobjXMLNode.Attributes.GetNamedItem("value")) Then
                    lobjResInfo = New ResourceInfo
                    If Not IsNothing(lobjResInfo) Then

                        lstrResourceName = lobjXMLNode.Attributes.GetNamedItem("value").Value

                        ' Nodes whose value attribute is empty are skipped entirely, so they add
                        ' nothing and do not set bIsFound.
                        If StrComp(lstrResourceName, "", CompareMethod.Text) <> 0 Then
                            If StrComp(pstrResourceType, "Image", CompareMethod.Text) = 0 Or StrComp(pstrResourceType, "SnapControl", CompareMethod.Text) = 0 Then
                                If lstrResourceName.IndexOf("*") <> -1 Then
                                    lstrResourceName = lstrResourceName.Substring(0, lstrResourceName.IndexOf("*"))
                                End If
                            End If
                            lobjResInfo.Type = pstrResourceType
                            lobjResInfo.Value = lstrResourceName
                            pobjResourceList.Add(lobjResInfo)
                            bIsFound = True
                        End If
                        lobjResInfo = Nothing
                    End If
                End If
            Next
            Return bIsFound

        Catch loExp As Exception
            LogException(loExp, CLASSNAME & "." & "GetResources")
        Finally
            If Not IsNothing(lobjXMLNode) Then
                lobjXMLNode = Nothing
            End If
            If Not IsNothing(lobjResInfo) Then
                lobjResInfo = Nothing
            End If
        End Try
    End Function


    ''' <summary>
    ''' Reads iscompliancerequired from the root element. With Option Strict Off the text is
    ''' converted to Boolean at run time: "True" or "false" work in any case, and numeric text
    ''' counts as True when nonzero. Text such as "yes" throws, is logged and leaves the default
    ''' False.
    ''' </summary>
    Public Function GetComplianceFlag(ByVal pstrXmlFileName As String) As Boolean
        Dim bflrOutput As Boolean
        Dim lobXmlDoc As XmlDocument

        Try

            lobXmlDoc = LoadXML(pstrXmlFileName)

            If Not IsNothing(lobXmlDoc) Then

                If lobXmlDoc.DocumentElement.Attributes("iscompliancerequired") IsNot Nothing Then
                    bflrOutput = lobXmlDoc.DocumentElement.Attributes("iscompliancerequired").Value
                Else
                    bflrOutput = False
                End If
            End If

            Return bflrOutput
        Catch loExp As Exception
            LogException(loExp, CLASSNAME & "." & "GetComplianceFlag")
        Finally
            lobXmlDoc = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Returns the root outputtype attribute, or an empty string when it is absent. When the file
    ''' cannot be loaded, lstrOutputType is never assigned, so the function returns Nothing rather
    ''' than an empty string.
    ''' </summary>
    Public Function GetOutputType(ByVal pstrXmlFileName As String) As String
        Dim lstrOutputType As String
        Dim lobXmlDoc As XmlDocument

        Try

            lobXmlDoc = LoadXML(pstrXmlFileName)

            If Not IsNothing(lobXmlDoc) Then

                If lobXmlDoc.DocumentElement.Attributes("outputtype") IsNot Nothing Then
                    lstrOutputType = lobXmlDoc.DocumentElement.Attributes("outputtype").Value
                Else
                    lstrOutputType = ""
                End If
            End If

            Return lstrOutputType
        Catch loExp As Exception
            LogException(loExp, CLASSNAME & "." & "GetOutputType")
        Finally
            lobXmlDoc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Must run before the collection properties are read, because it replaces all three lists with
    ''' empty ones and then walks the first InputParameters element. Returns CollectParameterList's
    ''' result. When the file cannot be loaded it returns False and the previous lists are left
    ''' untouched. A document without InputParameters passes Nothing on, so CollectParameterList
    ''' fails and returns False, leaving the lists empty.
    ''' </summary>
    Public Function PopulateCollectionObjectsForSFO(ByVal pstrIDXFileName As String) As Boolean

        Dim lobXmlDOM As XmlDocument
        Dim lobjQuestionsNode As XmlNode
        Try

            lobXmlDOM = LoadXML(pstrIDXFileName)
            If Not IsNothing(lobXmlDOM) Then

                ObjCollIDXImages = New ArrayList
                ObjCollIDXSounds = New ArrayList
                ObjCollSWFVideos = New ArrayList

                ' The "//" path searches the whole document even though it is called on
                ' DocumentElement.
                lobjQuestionsNode = lobXmlDOM.DocumentElement.SelectSingleNode("//InputParameters")


                PopulateCollectionObjectsForSFO = CollectParameterList(lobjQuestionsNode)

            End If

            lobXmlDOM = Nothing

        Catch loExp As Exception
            LogException(loExp, CLASSNAME & "." & "PopulateCollectionObjectsForSFO")
        End Try

    End Function


    ''' <summary>
    ''' Sorts each child of parametersNode by its type attribute into the shared lists, keying every
    ''' entry by its name attribute plus pintCollectionCounter. Collection and FixedCollection
    ''' children recurse into each of their Parameters children with a numbered suffix. Other
    ''' children recurse into their single Parameters child with the suffix unchanged. Every child
    ''' needs a type attribute, and media children also need value and name. Otherwise the exception
    ''' is logged, this level stops and returns False, and entries already added stay. Recursive
    ''' results are ignored, so a nested failure does not stop the outer walk.
    ''' </summary>
    Private Function CollectParameterList(ByVal parametersNode As XmlNode, Optional ByVal pintCollectionCounter As String = Nothing) As Boolean

        Dim lstrImageName As String
        ' Short counters limit one level to 32767 children; a larger count raises an overflow on
        ' conversion, which is caught and logged.
        Dim lintXmlCounter As Short
        Dim lintXmlMaxCount As Short
        Dim lobjParameterNode As XmlNode
        Dim lobjCollectionAttributesNode As XmlNode
        Dim lobjCollectionParametersNode As XmlNode
        Dim lsSoundName As String
        Dim lsVideoName As String
        Dim lsFlashFileName As String
        Dim lsPdfFileName As String
        Dim ldictParameter As DictionaryEntry
        Dim ldictVideoParameter As DictionaryEntry
        Dim ldictSoundParameter As DictionaryEntry
        Dim ldictFlashParameter As DictionaryEntry
        Dim ldictPdfFileParameter As DictionaryEntry
        Dim lobjCollParamNodeList As XmlNodeList
        Dim lobCollParamNode As XmlNode
        Try

            lintXmlMaxCount = parametersNode.ChildNodes.Count

            For lintXmlCounter = 0 To lintXmlMaxCount - 1
                lobjParameterNode = parametersNode.ChildNodes.Item(lintXmlCounter)

                ''''GET IMAGES
                If lobjParameterNode.Attributes("type").Value = "Image" Or lobjParameterNode.Attributes("type").Value = "SnapControl" Then
                    ' Image and SnapControl values are cut at the first '*', so "map.jpg*1" is
                    ' stored as "map.jpg"; an empty value is stored as is.
                    lstrImageName = lobjParameterNode.Attributes("value").Value

                    If StrComp(lstrImageName, "", CompareMethod.Text) <> 0 Then
                        If lstrImageName.IndexOf("*") <> -1 Then
                            lstrImageName = lstrImageName.Substring(0, lstrImageName.IndexOf("*"))
                        End If
                    End If

                    ' At the top level pintCollectionCounter is Nothing, which concatenates as an
                    ' empty string, so the key is just the name, such as "Background". Inside
                    ' collections it becomes something like "Background1$2".
                    ldictParameter = New DictionaryEntry(lobjParameterNode.Attributes("name").Value & pintCollectionCounter, lstrImageName)
                    ImagesCollection.Add(ldictParameter)
                End If

                ''''GET SOUNDS
                If lobjParameterNode.Attributes("type").Value = "Sound" Then
                    ' Sounds without ".mp3" in the value are dropped. String.Contains is
                    ' case-sensitive, so "clip.MP3" is dropped too.
                    lsSoundName = lobjParameterNode.Attributes("value").Value
                    'In case the resource name doesn't have file name extension.mp3 then dont Add it to the Sounds Collection
                    If lsSoundName.Contains(".mp3") Then
                        ldictSoundParameter = New DictionaryEntry(lobjParameterNode.Attributes("name").Value & pintCollectionCounter, lsSoundName)
                        SoundsCollection.Add(ldictSoundParameter)
                    End If
                End If

                ''''GET Video
                If lobjParameterNode.Attributes("type").Value = "Video" Then
                    lsVideoName = lobjParameterNode.Attributes("value").Value
                    ldictVideoParameter = New DictionaryEntry(lobjParameterNode.Attributes("name").Value & pintCollectionCounter, lsVideoName)
                    VideosCollection.Add(ldictVideoParameter)
                End If

                ''''GET FlashFile
                If lobjParameterNode.Attributes("type").Value = "FlashInteractivity" Then
                    lsFlashFileName = lobjParameterNode.Attributes("value").Value
                    ldictFlashParameter = New DictionaryEntry(lobjParameterNode.Attributes("name").Value & pintCollectionCounter, lsFlashFileName)
                    ' Flash files go into VideosCollection alongside videos and PDFs.
                    VideosCollection.Add(ldictFlashParameter)
                End If

                ''''GET PdfFile
                If lobjParameterNode.Attributes("type").Value = "PdfFile" Then
                    lsPdfFileName = lobjParameterNode.Attributes("value").Value
                    ldictPdfFileParameter = New DictionaryEntry(lobjParameterNode.Attributes("name").Value & pintCollectionCounter, lsPdfFileName)
                    VideosCollection.Add(ldictPdfFileParameter)
                End If


                ' Collection and FixedCollection children are handled here, and because this is an
                ' If/Else they do not also take the single-Parameters path below.
                If lobjParameterNode.Attributes("type").Value = "Collection" Or lobjParameterNode.Attributes("type").Value = "FixedCollection" Then

                    lobjCollectionAttributesNode = lobjParameterNode.SelectSingleNode("./Attributes")

                    If lobjCollectionAttributesNode Is Nothing Then
                    Else
                        ' Attributes at collection level are keyed with the parent's suffix, not
                        ' with a per-item number.
                        CollectAttributeList(lobjCollectionAttributesNode, pintCollectionCounter)
                    End If


                    lobjCollParamNodeList = lobjParameterNode.SelectNodes("./Parameters")
                    If lobjCollParamNodeList.Count > 0 Then
                        Dim lintParamCount As Integer = 0
                        For Each lobCollParamNode In lobjCollParamNodeList
                            ' Items are numbered from 1 in document order.
                            lintParamCount += 1
                            ' Nothing equals "" in VB string comparison, so the top level takes
                            ' the Else branch. For example, a top-level collection with two
                            ' Parameters items gives suffixes "1" and "2", and a collection nested
                            ' in item 1 gives "1$1", "1$2" and so on.
                            If pintCollectionCounter <> "" Then
                                CollectParameterList(lobCollParamNode, pintCollectionCounter & "$" & lintParamCount)
                            Else
                                ' With Option Strict Off, the Integer count is converted to the
                                ' String parameter, so 1 is passed as "1".
                                CollectParameterList(lobCollParamNode, lintParamCount)
                            End If
                        Next
                    End If

                Else
                    ' Other children, including the media types handled above, may still hold
                    ' their own Attributes and one Parameters group, both walked with the suffix
                    ' unchanged.
                    lobjCollectionAttributesNode = lobjParameterNode.SelectSingleNode("./Attributes")
                    lobjCollectionParametersNode = lobjParameterNode.SelectSingleNode("./Parameters")
                    If lobjCollectionAttributesNode Is Nothing Then
                    Else
                        CollectAttributeList(lobjCollectionAttributesNode, pintCollectionCounter)
                    End If

                    If lobjCollectionParametersNode Is Nothing Then
                        Continue For
                    Else
                        CollectParameterList(lobjCollectionParametersNode, pintCollectionCounter)
                    End If


                End If

            Next

            lobjParameterNode = Nothing
            lobjCollectionAttributesNode = Nothing
            lobjCollectionParametersNode = Nothing


            ' Reached only when every child was processed; otherwise the Catch leaves the default
            ' False.
            Return True

        Catch loExp As Exception
            LogException(loExp, CLASSNAME & "." & "CollectParameterList")
        End Try

    End Function


    ''' <summary>
    ''' Uses the same type dispatch and keying as CollectParameterList on the children of an
    ''' Attributes element, but does not recurse, so collection types and nested groups under an
    ''' attribute are not followed. The same rules hold: each child needs a type attribute, Sound
    ''' entries need ".mp3", and Flash and PDF entries go to VideosCollection. An exception is
    ''' logged and returns False, keeping earlier entries.
    ''' </summary>
    Private Function CollectAttributeList(ByVal attributesNode As XmlNode, Optional ByVal pintCollectionCounter As String = Nothing) As Boolean

        Dim lintXmlCounter As Short
        Dim lintXmlMaxCount As Short
        Dim lobjAttributeNode As XmlNode
        Dim lstrImageName As String
        Dim lsSoundName As String
        Dim lsVideoName As String
        Dim lsFlashFileName As String
        Dim lsPdfFileName As String
        Dim ldictParameter As DictionaryEntry
        Dim ldictSoundParameter As DictionaryEntry
        Dim ldictVideoParameter As DictionaryEntry
        Dim ldictFlashParameter As DictionaryEntry
        Dim ldictPdfFileParameter As DictionaryEntry
        Try

            lintXmlMaxCount = attributesNode.ChildNodes.Count

            For lintXmlCounter = 0 To lintXmlMaxCount - 1
                lobjAttributeNode = attributesNode.ChildNodes.Item(lintXmlCounter)

                ''''GET IMAGES
                If lobjAttributeNode.Attributes("type").Value = "Image" Or lobjAttributeNode.Attributes("type").Value = "SnapControl" Then
                    lstrImageName = lobjAttributeNode.Attributes("value").Value

                    If StrComp(lstrImageName, "", CompareMethod.Text) <> 0 Then
                        If lstrImageName.IndexOf("*") <> -1 Then
                            lstrImageName = lstrImageName.Substring(0, lstrImageName.IndexOf("*"))
                        End If
                    End If


                    ' The key is the attribute's name plus the inherited suffix, so "Icon" with
                    ' suffix "2" gives "Icon2".
                    ldictParameter = New DictionaryEntry(lobjAttributeNode.Attributes("name").Value & pintCollectionCounter, lstrImageName)
                    ImagesCollection.Add(ldictParameter)

                End If

                ''''GET SOUNDS
                If lobjAttributeNode.Attributes("type").Value = "Sound" Then
                    lsSoundName = lobjAttributeNode.Attributes("value").Value
                    'In case the resource name doesn't have file name extension.mp3 then dont Add it to the Sounds Collection
                    If lsSoundName.Contains(".mp3") Then
                        ldictSoundParameter = New DictionaryEntry(lobjAttributeNode.Attributes("name").Value & pintCollectionCounter, lsSoundName)
                        SoundsCollection.Add(ldictSoundParameter)
                    End If
                End If

                ''''GET Video
                If lobjAttributeNode.Attributes("type").Value = "Video" Then
                    lsVideoName = lobjAttributeNode.Attributes("value").Value
                    ldictVideoParameter = New DictionaryEntry(lobjAttributeNode.Attributes("name").Value & pintCollectionCounter, lsVideoName)
                    VideosCollection.Add(ldictVideoParameter)
                End If

                ''''GET FlashFile
                If lobjAttributeNode.Attributes("type").Value = "FlashInteractivity" Then
                    lsFlashFileName = lobjAttributeNode.Attributes("value").Value
                    ldictFlashParameter = New DictionaryEntry(lobjAttributeNode.Attributes("name").Value & pintCollectionCounter, lsFlashFileName)
                    VideosCollection.Add(ldictFlashParameter)
                End If

                ''''GET PdfFileFile
                If lobjAttributeNode.Attributes("type").Value = "PdfFile" Then
                    lsPdfFileName = lobjAttributeNode.Attributes("value").Value
                    ldictPdfFileParameter = New DictionaryEntry(lobjAttributeNode.Attributes("name").Value & pintCollectionCounter, lsPdfFileName)
                    VideosCollection.Add(ldictPdfFileParameter)
                End If
            Next

            lobjAttributeNode = Nothing
            Return True

        Catch loExp As Exception
            LogException(loExp, CLASSNAME & "." & "CollectAttributeList")
        End Try

    End Function


    ''' <summary>
    ''' Finds the Parameter named "Max Score" under Interaction/InputParameters and converts its
    ''' value attribute to Integer, so "25" gives 25 and "12.6" rounds to 13. A missing parameter
    ''' gives 0. Non-numeric text, or the empty string GetAttribute returns for a missing value
    ''' attribute, throws, is logged and also yields 0.
    ''' </summary>
    Public Function GetMaxScore(ByVal pstrXmlFileName As String) As Integer
        Dim lobijectNode As XmlElement
        Dim lobjXmlDoc As XmlDocument
        Dim lintScore As Integer
        Try

            lobjXmlDoc = LoadXML(pstrXmlFileName)
            If Not IsNothing(lobjXmlDoc) Then
                ' The path starts with //Interaction, so the Interaction element may sit at any
                ' depth, but InputParameters must be its direct child.
                lobijectNode = lobjXmlDoc.SelectSingleNode("//Interaction/InputParameters/Parameter[@name='Max Score']")
                If Not lobijectNode Is Nothing Then
                    lintScore = lobijectNode.GetAttribute("value")
                Else
                    lintScore = 0
                End If
            End If
            Return lintScore
        Catch loExp As Exception
            GetMaxScore = 0
            LogException(loExp, CLASSNAME & "." & "GetMaxScore")

        Finally
            lobjXmlDoc = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Loads the file directly, without LoadXML's decryption. Returns an empty string when the file
    ''' does not exist or the root has no SharedObjectName attribute. A parse failure is logged and
    ''' the function returns Nothing.
    ''' </summary>
    Public Function GetSharedObjectName(ByVal pstrXmlFileName As String) As String
        Dim lstrSharedObjectName As String
        Dim lobjXmlDoc As XmlDocument
        Try
            If File.Exists(pstrXmlFileName) Then
                lobjXmlDoc = New XmlDocument
                lobjXmlDoc.XmlResolver = Nothing
                lobjXmlDoc.Load(pstrXmlFileName)

                If Not IsNothing(lobjXmlDoc) Then

                    If lobjXmlDoc.DocumentElement.Attributes("SharedObjectName") IsNot Nothing Then
                        lstrSharedObjectName = lobjXmlDoc.DocumentElement.Attributes("SharedObjectName").Value

                    Else
                        lstrSharedObjectName = ""
                    End If
                End If

                Return lstrSharedObjectName
            Else
                Return ""
            End If
        Catch loExp As Exception
            LogException(loExp, CLASSNAME & "." & "GetSharedObjectName")
        Finally
            lobjXmlDoc = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Reads sfocompliance from the root with the same run-time Boolean conversion as
    ''' GetComplianceFlag; an absent, unloadable or unconvertible value gives False.
    ''' </summary>
    Public Function GetSFOFlag(ByVal pstrXmlFileName As String) As Boolean
        Dim bflrSfocompliance As Boolean
        Dim lobjXmlDoc As XmlDocument
        Try

            lobjXmlDoc = LoadXML(pstrXmlFileName)

            If Not IsNothing(lobjXmlDoc) Then

                If lobjXmlDoc.DocumentElement.Attributes("sfocompliance") IsNot Nothing Then
                    bflrSfocompliance = lobjXmlDoc.DocumentElement.Attributes("sfocompliance").Value
                Else
                    bflrSfocompliance = False
                End If
            End If

            Return bflrSfocompliance
        Catch loExp As Exception
            LogException(loExp, CLASSNAME & "." & "GetSFOFlag")
        Finally
            lobjXmlDoc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same pattern for the root scormcompliance attribute: "true" gives True, while an absent,
    ''' unloadable or unconvertible value gives False.
    ''' </summary>
    Public Function GetSCOFlag(ByVal pstrXmlFileName As String) As Boolean
        Dim bflrScormCompliance As Boolean
        Dim lobjXmlDoc As XmlDocument

        Try

            lobjXmlDoc = LoadXML(pstrXmlFileName)

            If Not IsNothing(lobjXmlDoc) Then

                If lobjXmlDoc.DocumentElement.Attributes("scormcompliance") IsNot Nothing Then
                    bflrScormCompliance = lobjXmlDoc.DocumentElement.Attributes("scormcompliance").Value
                Else
                    bflrScormCompliance = False
                End If
            End If

            Return bflrScormCompliance
        Catch loExp As Exception
            LogException(loExp, CLASSNAME & "." & "GetSCOFlag")
        Finally
            lobjXmlDoc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the loaded document, not a string, through LoadXML, so an encrypted stylesheet is
    ''' decrypted and any failure yields Nothing.
    ''' </summary>
    Public Function GetXSLAsString(ByVal prmsXslFilePath As String) As XmlDocument

        Return LoadXML(prmsXslFilePath)

    End Function


    ''' <summary>
    ''' Returns the root pack attribute, or an empty string when it is absent. As side effects it
    ''' also refreshes lsInteractionVersion and isHTML5Enabled from the same root, so it must be
    ''' called before those fields are read. When the file cannot be loaded it returns an empty
    ''' string and leaves both fields at their previous values.
    ''' </summary>
    Public Function GetPackName(ByVal pstrXmlFileName As String) As String


        Dim lstrPackName As String = String.Empty
        Dim lobjXmlDoc As XmlDocument

        Try

            lobjXmlDoc = LoadXML(pstrXmlFileName)
            If Not IsNothing(lobjXmlDoc) Then

                If lobjXmlDoc.DocumentElement.Attributes("pack") IsNot Nothing Then
                    lstrPackName = lobjXmlDoc.DocumentElement.Attributes("pack").Value
                Else
                    lstrPackName = String.Empty
                End If
            End If

            If Not IsNothing(lobjXmlDoc) Then

                If lobjXmlDoc.DocumentElement.Attributes("version") IsNot Nothing Then
                    ' Run-time conversion to Double turns "2.5" into 2.5. Unconvertible text
                    ' throws, the function returns Nothing, and isHTML5Enabled keeps its previous
                    ' value.
                    lsInteractionVersion = lobjXmlDoc.DocumentElement.Attributes("version").Value
                Else
                    lsInteractionVersion = 0.0
                End If
            End If

            If Not IsNothing(lobjXmlDoc) Then

                If lobjXmlDoc.DocumentElement.Attributes("ishtml5enabled") IsNot Nothing Then
                    ' Converted like the other flags: "true" or "false" works, and other text
                    ' throws, so the function returns Nothing.
                    isHTML5Enabled = lobjXmlDoc.DocumentElement.Attributes("ishtml5enabled").Value
                Else
                    isHTML5Enabled = False
                End If
            End If

            Return lstrPackName
        Catch loExp As Exception
            LogException(loExp, CLASSNAME & "." & "GetPackName")
        Finally
            lobjXmlDoc = Nothing
        End Try

    End Function

#End Region


End Class
