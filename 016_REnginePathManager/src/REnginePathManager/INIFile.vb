' Holds application paths, URLs and flags that are read from an encrypted XML settings file and
' can be written back to it. parseINIFile decrypts the file at INIPath and loads it into the
' shared XML document. It then copies the Resources element's attributes, and the value attribute
' of each named Resource, into fields. The properties only read and change those fields in memory.
' save decrypts the file again, pushes every field back through UpdateNode and re-encrypts the
' result over the same path. GetNodeValue and UpdateNode work on whichever document the last parse
' or save loaded, so one of those must run first.
Namespace REnginePathManager
Public Class INIFile

#Region " INIFile Class Declerations"

    ''' <summary>
    ''' Appended to a method name to form the error source passed to the logger.
    ''' </summary>
    Private Const CLASSNAME As String = "INIFile"

    ''Private Datamember Declerations
    Private _iniFilePath As String
    Private _applicationName As String
    Private _version As String
    Private _updatedVersion As String
    Private _essentialPackName As String
    Private _applicationInstallPath As String
    Private _interactivitesFolder As String
    Private _extensionsFolder As String
    Private _registryKey As String
    Private _authorKeyValue As String
    Private _authorKeyPath As String
    Private _packInfoXmlPath As String
    Private _system32FilePath As String
    Private _logFilePath As String
    Private _licenseFilePath As String
    Private _onlineActivationUrl As String
    Private _offlineActivationUrl As String
    Private _offlineDeactivationUrl As String
    Private _userRegistrationUrl As String
    Private _locateUserLocationUrl As String
    Private _fileExtension As String
    Private _eVersion As String
    Private _showMyExamples As Boolean
    Private _showTargetViewButton As Boolean
    ''' <summary>
    ''' Starts as an empty string, unlike the other text fields, which stay Nothing until a setter,
    ''' the constructor or parseINIFile fills them.
    ''' </summary>
    Private _configFileName As String = String.Empty
    ''' <summary>
    ''' Shared by all instances: each parseINIFile or save call on any instance replaces it.
    ''' GetNodeValue and UpdateNode then use whichever document was loaded last, even one loaded
    ''' from another file. Before the first load it is Nothing, so those two methods hit an
    ''' exception, log it and return "NA" or False.
    ''' </summary>
    Private Shared _xmlDoc As System.Xml.XmlDocument = Nothing

#End Region

#Region " Constructor "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Only stores the path; nothing is read until parseINIFile is called.
    ''' </summary>
    Public Sub New(ByRef prmsINIFilePath As String)
        _iniFilePath = prmsINIFilePath
    End Sub

#End Region

#Region " Class Property Defination "
    Public Property INIPath() As String
        Get
            Return _iniFilePath
        End Get
        Set(ByVal value As String)
            _iniFilePath = value
        End Set
    End Property

    Public Property ApplicationName() As String
        Get
            Return _applicationName
        End Get
        Set(ByVal Value As String)
            _applicationName = Value
        End Set
    End Property

    Public Property Version() As String
        Get
            Return _version
        End Get
        Set(ByVal value As String)
            _version = value
        End Set
    End Property

    Public Property UpdatedVersion() As String
        Get
            Return _updatedVersion
        End Get
        Set(ByVal value As String)
            _updatedVersion = value
        End Set
    End Property

    Public Property EssentialPackName() As String
        Get
            Return _essentialPackName
        End Get
        Set(ByVal Value As String)
            _essentialPackName = Value
        End Set
    End Property

    Public Property ApplicationInstallPath() As String
        Get
            Return _applicationInstallPath
        End Get
        Set(ByVal Value As String)
            _applicationInstallPath = Value
        End Set
    End Property

    Public Property InteractivitesFolder() As String
        Get
            Return _interactivitesFolder
        End Get
        Set(ByVal Value As String)
            _interactivitesFolder = Value
        End Set
    End Property

    Public Property ExtensionsFolder() As String
        Get
            Return _extensionsFolder
        End Get
        Set(ByVal Value As String)
            _extensionsFolder = Value
        End Set
    End Property

    Public Property RegistryKey() As String
        Get
            Return _registryKey
        End Get
        Set(ByVal Value As String)
            _registryKey = Value
        End Set
    End Property

    Public Property AuthorKeyValue() As String
        Get
            Return _authorKeyValue
        End Get
        Set(ByVal Value As String)
            _authorKeyValue = Value
        End Set
    End Property

    Public Property AuthorKeyPath() As String
        Get
            Return _authorKeyPath
        End Get
        Set(ByVal Value As String)
            _authorKeyPath = Value
        End Set
    End Property

    Public Property PackInfoXmlPath() As String
        Get
            Return _packInfoXmlPath
        End Get
        Set(ByVal Value As String)
            _packInfoXmlPath = Value
        End Set
    End Property

    Public Property System32FilePath() As String
        Get
            Return _system32FilePath
        End Get
        Set(ByVal Value As String)
            _system32FilePath = Value
        End Set
    End Property

    Public Property LogFilePath() As String
        Get
            Return _logFilePath
        End Get
        Set(ByVal Value As String)
            _logFilePath = Value
        End Set
    End Property

    Public Property LicenseFilePath() As String
        Get
            Return _licenseFilePath
        End Get
        Set(ByVal value As String)
            _licenseFilePath = value
        End Set
    End Property

    Public Property UserRegistrationUrl() As String
        Get
            Return _userRegistrationUrl
        End Get
        Set(ByVal value As String)
            _userRegistrationUrl = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by the field filled from the "User Location Url" resource, not from a resource with
    ''' this property's name.
    ''' </summary>
    Public Property UserInfoLocationonUrl() As String
        Get
            Return _locateUserLocationUrl
        End Get
        Set(ByVal value As String)
            _locateUserLocationUrl = value
        End Set
    End Property

    Public Property OnlineActivationUrl() As String
        Get
            Return _onlineActivationUrl
        End Get
        Set(ByVal value As String)
            _onlineActivationUrl = value
        End Set
    End Property

    Public Property OfflineActivationUrl() As String
        Get
            Return _offlineActivationUrl
        End Get
        Set(ByVal value As String)
            _offlineActivationUrl = value
        End Set
    End Property

    Public Property OfflineDeactivationUrl() As String
        Get
            Return _offlineDeactivationUrl
        End Get
        Set(ByVal value As String)
            _offlineDeactivationUrl = value
        End Set
    End Property

    Public Property FileExtension() As String
        Get
            Return _fileExtension
        End Get
        Set(ByVal value As String)
            _fileExtension = value
        End Set
    End Property

    Public Property eVersion() As String
        Get
            Return _eVersion
        End Get
        Set(ByVal value As String)
            _eVersion = value
        End Set
    End Property

    ''' <summary>
    ''' Filled by running the resource text through Utils.parseBoolean, so a missing or unreadable
    ''' value gives False; save writes it back as "True" or "False".
    ''' </summary>
    Public Property ShowMyExamples() As Boolean
        Get
            Return _showMyExamples
        End Get
        Set(ByVal value As Boolean)
            _showMyExamples = value
        End Set
    End Property

    Public Property ShowTargetViewButton() As Boolean
        Get
            Return _showTargetViewButton
        End Get
        Set(ByVal value As Boolean)
            _showTargetViewButton = value
        End Set
    End Property

    Public Property ConfigFileName() As String
        Get
            Return _configFileName
        End Get
        Set(ByVal value As String)
            _configFileName = value
        End Set
    End Property

#End Region

#Region " Class Method Defination "

    ''' <summary>
    ''' Returns True only when the file exists, decrypts to non-empty text, parses as XML and all
    ''' fields have been copied. An empty path, a missing file, malformed XML or any other exception
    ''' is logged and yields False. Fields already assigned before a failure keep their new values.
    ''' </summary>
    Public Function parseINIFile() As Boolean
        Dim lobjXmlNodes As System.Xml.XmlNodeList = Nothing
        Dim lobjXmlNode As System.Xml.XmlNode = Nothing
        Dim lobjCrypto As FusionCryptoLayer.FusionCryptography
        Dim lobjResourceSectionNode As System.Xml.XmlElement
        Dim lsXMLString As String = ""
        Dim lsKey As String = ""
        Dim lobjStreamReader As IO.StreamReader = Nothing
        Dim lsINIFilePath As String

        Dim lsXPath As String
        Dim lbResult As Boolean

        lbResult = False
        lsKey = ""

        lobjCrypto = Nothing
        lobjResourceSectionNode = Nothing

        lsINIFilePath = _iniFilePath

        'fix for bug 7370
        lbResult = False
        Try
            ' Both operands are evaluated because of And, which does not throw here since
            ' IO.File.Exists returns False for a null or empty path.
            If (Not String.IsNullOrEmpty(lsINIFilePath) And IO.File.Exists(lsINIFilePath)) Then
                'only if CLU is available on local PCF then prase it
                'fix for bug 4861
                'load contents of file in a string variable

                lobjCrypto = New FusionCryptoLayer.FusionCryptography()
                ' DecryptLicense takes the file path and returns plain XML text. An empty result
                ' is treated as an unreadable file, and the method returns False at once without
                ' logging.
                lsXMLString = lobjCrypto.DecryptLicense(lsINIFilePath)
                lobjCrypto = Nothing
                If (String.IsNullOrEmpty(lsXMLString)) Then
                    'if lsXMLString is empty then license file is not a valid file.
                    Return False
                End If

                'load CLU file in XMLDocument variable 
                _xmlDoc = New System.Xml.XmlDocument()
                _xmlDoc.LoadXml(lsXMLString)

                If Not _xmlDoc Is Nothing Then
                    'fix : Change the xpath to remove MN root element
                    lsXPath = "//Resources"
                    ' The leading // searches the whole document, so a Resources element is found
                    ' at any depth, not only as the root. If none exists, the node is Nothing and
                    ' the three attributes read below all become "NA".
                    lobjXmlNode = _xmlDoc.DocumentElement().SelectSingleNode(lsXPath)

                    lobjResourceSectionNode = lobjXmlNode
                    _applicationName = GetAttributeValue(lobjResourceSectionNode, "ApplicationName")
                    _version = GetAttributeValue(lobjResourceSectionNode, "Version")
                    _updatedVersion = GetAttributeValue(lobjResourceSectionNode, "UpdatedVersion")

                    ' Each call looks up a Resource element by its name attribute. A name with no
                    ' matching element leaves the field Nothing, while a matching element without
                    ' a value attribute gives "NA".
                    _essentialPackName = GetNodeValue("Essential Pack Name")
                    _applicationInstallPath = GetNodeValue("Application Install Path")
                    _interactivitesFolder = GetNodeValue("Interactivites Folder")
                    _extensionsFolder = GetNodeValue("Extensions Folder")
                    _registryKey = GetNodeValue("Registry Key")
                    _authorKeyPath = GetNodeValue("Author Key Path")
                    _authorKeyValue = GetNodeValue("Author Key Value")
                    _licenseFilePath = GetNodeValue("License File Path")
                    _userRegistrationUrl = GetNodeValue("User Registration Url")
                    _locateUserLocationUrl = GetNodeValue("User Location Url")
                    _packInfoXmlPath = GetNodeValue("PackInfo Xml Path")
                    _system32FilePath = GetNodeValue("System32 File Path")
                    _logFilePath = GetNodeValue("Log File Path")
                    _onlineActivationUrl = GetNodeValue("Online Activation Url")
                    _offlineActivationUrl = GetNodeValue("Offline Activation Url")
                    _offlineDeactivationUrl = GetNodeValue("Offline Deactivation Url")
                    _fileExtension = GetNodeValue("File Extension")
                    _eVersion = GetNodeValue("eVersion")
                    ' parseBoolean returns False for Nothing, "NA" or any text Boolean.TryParse
                    ' rejects, so a stored value of "yes", for example, turns the flag off.
                    _showMyExamples = Utils.parseBoolean(GetNodeValue("ShowMyExamples"))
                    _showTargetViewButton = Utils.parseBoolean(GetNodeValue("ShowTargetViewButton"))
                    _configFileName = GetNodeValue("ConfigFileName")
                    lobjXmlNode = Nothing
                    lbResult = True
                End If
            Else
                lbResult = False
                ' Thrown inside the Try, so it lands in the Catch below: it is logged and the
                ' method returns False instead of propagating the exception.
                Throw New IO.IOException("Unable to load INI file path" & lsINIFilePath)
            End If
        Catch ex As Exception
            lbResult = False
            ' ApplicationName is still Nothing if the failure came before parsing. That does not
            ' matter, because Utils.LogException does not use that argument.
            Utils.LogException(ex, ApplicationName, CLASSNAME + ".parseINIFile")
        Finally
            If Not lobjCrypto Is Nothing Then
                lobjCrypto = Nothing
            End If
        End Try
        Return lbResult
    End Function

    ''' <summary>
    ''' Returns the value attribute of the first Resource element whose name matches, under a
    ''' Resources element anywhere in the shared document. It has three outcomes: the value text,
    ''' Nothing when no such element exists, and "NA" when the element lacks a value attribute or an
    ''' exception occurs. Names must not contain a single quote, since the name is spliced between
    ''' quotes in the XPath. Such a name makes the expression invalid, and the exception is logged
    ''' and gives "NA".
    ''' </summary>
    Public Function GetNodeValue(ByRef prmsAttributeName As String) As String

        Dim lobjNode As System.Xml.XmlNode
        Dim lobjXmlElement As System.Xml.XmlElement = Nothing
        Dim lsNodeValue As String = Nothing
        Dim lsXPath As String

        Try
            'Start with the xml node <resource>
            lsXPath = "//Resources/Resource[@name='" + prmsAttributeName + "']"
            ' Throws when no document has been loaded yet; the Catch turns that into "NA".
            lobjNode = _xmlDoc.DocumentElement.SelectSingleNode(lsXPath)

            'If Resource node attribute or element cannot be found then 
            'there is no value, Do Nothing return null
            If Not lobjNode Is Nothing Then
                lobjXmlElement = lobjNode
                lsNodeValue = GetAttributeValue(lobjXmlElement, "value")
            End If

            'return the string
        Catch ex As Exception
            lsNodeValue = "NA"
            Utils.LogException(ex, ApplicationName, CLASSNAME + ".getNodeValue")
        End Try

        Return lsNodeValue
    End Function

    'For Getting the value of a specified attributes given its name and the element 
    Private Function GetAttributeValue(ByRef prmXmlElement As System.Xml.XmlElement, ByRef prmsAttribName As String) As Object
        ' Returns the attribute text when the element exists and has the attribute. A Nothing
        ' element, a missing attribute or an exception all give the string "NA", so callers cannot
        ' tell those cases apart from a stored value of "NA".
        Try
            If Not prmXmlElement Is Nothing Then
                If (prmXmlElement.HasAttribute(prmsAttribName)) Then
                    Return prmXmlElement.GetAttribute(prmsAttribName)
                End If
            End If
        Catch ex As Exception
            Utils.LogException(ex, ApplicationName, CLASSNAME + ".getAttributeValue")
            Return "NA"
        End Try
        Return "NA"
    End Function

    'Save INI updates.  Overwrites the file.

    Public Function save() As Boolean
        ' Rebuilds the document from the file on disk rather than reusing the copy parseINIFile
        ' loaded. Resource entries this class does not know about therefore survive, and every
        ' known entry is overwritten with the current field value. Returns True only after the
        ' encrypted XML has been written back to INIPath. A missing file, an empty decryption or
        ' any exception is logged and returns False.
        Dim lsXMLString As String = Nothing
        Dim lobjStreamWriter As IO.StreamReader = Nothing
        Dim lobjCrypto As FusionCryptoLayer.FusionCryptography = Nothing
        Dim lobjResourceSectionNode As System.Xml.XmlElement
        Dim lsKey As String = ""
        Dim lsXMLlicenseString As String = ""

        Try
            If (Not String.IsNullOrEmpty(_iniFilePath) And IO.File.Exists(_iniFilePath)) Then
                lobjCrypto = New FusionCryptoLayer.FusionCryptography()
                lsXMLlicenseString = lobjCrypto.DecryptLicense(_iniFilePath)

                If (Not String.IsNullOrEmpty(lsXMLlicenseString)) Then
                    _xmlDoc = New System.Xml.XmlDocument()
                    _xmlDoc.LoadXml(lsXMLlicenseString)

                    ' Unlike the lookup in parseINIFile, this absolute path requires Resources to
                    ' be the root element. Otherwise the node is Nothing, SetAttribute throws, and
                    ' the Catch returns False before anything is written.
                    lobjResourceSectionNode = _xmlDoc.SelectSingleNode("/Resources")

                    lobjResourceSectionNode.SetAttribute("ApplicationName", _applicationName)
                    lobjResourceSectionNode.SetAttribute("Version", _version)
                    lobjResourceSectionNode.SetAttribute("UpdatedVersion", _updatedVersion)

                    UpdateNode("Essential Pack Name", _essentialPackName)
                    UpdateNode("Application Install Path", _applicationInstallPath)
                    UpdateNode("Interactivites Folder", _interactivitesFolder)
                    UpdateNode("Extensions Folder", _extensionsFolder)
                    UpdateNode("Registry Key", _registryKey)
                    UpdateNode("Author Key Path", _authorKeyPath)
                    UpdateNode("Author Key Value", _authorKeyValue)
                    UpdateNode("License File Path", _licenseFilePath)
                    UpdateNode("User Registration Url", _userRegistrationUrl)
                    UpdateNode("User Location Url", _locateUserLocationUrl)
                    UpdateNode("PackInfo Xml Path", _packInfoXmlPath)
                    UpdateNode("System32 File Path", _system32FilePath)
                    UpdateNode("Log File Path", _logFilePath)
                    UpdateNode("Online Activation Url", _onlineActivationUrl)
                    UpdateNode("Offline Activation Url", _offlineActivationUrl)
                    UpdateNode("Offline Deactivation Url", _offlineDeactivationUrl)
                    UpdateNode("File Extension", _fileExtension)
                    UpdateNode("eVersion", _eVersion)
                    ' The Boolean is converted to the text "True" or "False" for the String
                    ' parameter. Utils.parseBoolean reads that text back to the same value on the
                    ' next parse.
                    UpdateNode("ShowMyExamples", _showMyExamples)
                    UpdateNode("ShowTargetViewButton", _showTargetViewButton)
                    UpdateNode("ConfigFileName", _configFileName)

                    ' Writes the whole modified document, encrypted, to the path it was read from,
                    ' replacing the file.
                    lobjCrypto.EncryptLicense(_xmlDoc.OuterXml, _iniFilePath)
                    lobjCrypto = Nothing

                    Return True

                Else
                    Throw New IO.IOException("Failed to read resource file properly")
                End If
            Else
                Throw New IO.IOException("Resources File not found")
            End If
        Catch ex As Exception
            Utils.LogException(ex, ApplicationName, CLASSNAME + ".save")
            Return False
        Finally
            If Not lobjCrypto Is Nothing Then
                lobjCrypto = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Sets the value attribute of the Resource element with the given name in the shared document,
    ''' or creates that element when none exists. Returns True only when an existing element is
    ''' updated. A newly appended element and a logged exception both return False, and save ignores
    ''' the result.
    ''' </summary>
    Public Function UpdateNode(ByRef prmsAttributeName As String, _
      ByRef prmsAttributeValue As String) As Boolean

        Dim lobjResourceNode As System.Xml.XmlElement
        Dim lsXPath As String

        'select the node

        Try
            'Start with the xml node <resource>
            lsXPath = "//Resources/Resource[@name='" + prmsAttributeName + "']"
            lobjResourceNode = _xmlDoc.DocumentElement.SelectSingleNode(lsXPath)

            If Not lobjResourceNode Is Nothing Then
                'Change the value
                lobjResourceNode.SetAttribute("value", prmsAttributeValue)
                Return True
            Else
                'AddNode -name -value pair to <resources/resource>
                lobjResourceNode = _xmlDoc.CreateElement("Resource")
                lobjResourceNode.SetAttribute("name", prmsAttributeName)
                lobjResourceNode.SetAttribute("value", prmsAttributeValue)
                ' The new element goes directly under the root element. The //Resources/Resource
                ' lookup finds it there only if the root is itself Resources, as save requires.
                _xmlDoc.DocumentElement.AppendChild(lobjResourceNode)
                Return False
            End If
        Catch ex As Exception
            Utils.LogException(ex, ApplicationName, CLASSNAME + ".UpdateNode")
            Return False
        End Try

    End Function

#End Region

End Class
End Namespace
