Imports Microsoft.VisualBasic


''' <summary>
''' Every member but the constructor is Shared, so all calls share one PackInfo. Creating a new
''' Installer replaces that instance and rereads the pack settings through SetPackInfo.
''' </summary>
Public Class Installer

#Region "VARIABLE DECLARATIONS"
    Const CLASSNAME As String = "Installer"
    ''' <summary>
    ''' This is set by the constructor, so the shared methods that read it need an Installer to have
    ''' been created first. SetPackInfo also reads Utils.PackInfo(4), so the command-line parts must
    ''' already be in Utils.PackInfo at construction.
    ''' </summary>
    Private Shared _packInfoInst As PackInfo
#End Region
    ''' Function Name       :   New
    ''' Method              :   Public 
    ''' Purpose             :   creates the pack info instance, sets the application
    '''                         and metadata paths and reads the pack information
    Public Sub New()
        'global pack info instance
        _packInfoInst = New PackInfo()

        'check if the packinfoInstance is created or not
        If IsNothing(_packInfoInst) Then
        End If

        'to set application Path
        Utils.GetBelrivoApplicationPath()

        'to set imPack metadata path
        Utils.GetIMPackMetaDataPath()

        'to set paths in env variables
        Utils.SetPathVariables()

        'to set Pack information
        SetPackInfo()
    End Sub

    ''' Function Name       : IsIMPackExists
    ''' Method              : Private
    ''' Return              : boolean
    ''' Called By           : installer class 
    ''' Purpose             : This method checks whether the package is 
    '''                       existing or not
    ''' Date Created        : 27.11.05
    Private Shared Function IsIMPackExists() As Boolean

        ' Looks up the config pack name in the registry and records the result in
        ' Utils.IsPackPresent as well as returning it. Any exception is logged and the result is
        ' False.
        Dim xmlRootNode As Xml.XmlNode
        Dim retVal As Boolean
        Dim packProfile As String
        Dim xmlDoc As Xml.XmlDocument

        Try
            'load the config file for belrivo application path

            Utils.LoadConfigFile()
            ' packProfile stays Nothing when the config document, the MAINCONFIG_XMLNODE node or
            ' the Name attribute is missing, and that Nothing is still passed to
            ' IsPackNamePresent.
            If IsNothing(Utils.XmlConfigDocument) = False Then
                'gets the packprofile value from i_config.xml under maincofig tag
                xmlRootNode = Utils.XmlConfigDocument.DocumentElement.SelectSingleNode _
                                            ("//" & Utils.GetString("MAINCONFIG_XMLNODE"))
                If IsNothing(xmlRootNode) = False Then
                    If IsNothing(Utils.XmlConfigDocument.DocumentElement.Attributes("Name")) = False Then
                        ' The name is read from the document element, not from xmlRootNode; the
                        ' node lookup only decides whether the read happens.
                        packProfile = Utils.XmlConfigDocument.DocumentElement.Attributes("Name").Value
                    End If
                End If
            End If

            'loading xml
            xmlDoc = Utils.LoadXML(Utils.PackXMLPath)

            'checking if pack is present or not
            retVal = Utils.IsPackNamePresent(xmlDoc, packProfile)

            'set IsPackPresent data member of Utils
            Utils.IsPackPresent = retVal

        Catch ex As Exception
            Utils.LogException(CLASSNAME & ".IsIMPackExists, " & ex.Source, ex.Message)
        Finally
            xmlDoc = Nothing
            xmlRootNode = Nothing
        End Try

        Return retVal

    End Function

    ''' Function Name       :   InstallIMPack
    ''' Method              :   Public 
    ''' Parameters IN       :   String
    ''' Return              :   boolean
    ''' Called By           :   pack installer
    ''' Purpose             :   installs IMPack
    Public Shared Function InstallIMPack(ByRef cmdLineParameter As String) As Boolean

        ' Order matters here. The registry file must exist before IsIMPackExists loads it, and the
        ' presence flag is set before the metadata update. Utils.PackInfo is not filled here, so
        ' index 3 must already hold the install action.
        Try
            'variable to store return values
            Dim retVal As Boolean = False

            'code to check for the pack existance in the pack meta data
            'if not available copy the pack XML to Pack Meta Data directory
            CheckNCopyPackXML()

            'checks whether the pack is already present and sets the flag in Utils
            IsIMPackExists()

            'updates the pack meta data for the current pack
            UpdatePackMetaDataXML()

            retVal = True

            ' Returns True once the steps complete; failures inside them are only logged.
            Return retVal
        Catch ex As Exception
            Utils.LogException(CLASSNAME & ".InstallIMPack, " & ex.Source, ex.Message)
        End Try
    End Function

    ''' Function Name       :   UpdateIMPack
    ''' Method              :   Public 
    ''' Return              :   boolean
    ''' Called By           :   pack installer
    ''' Purpose             :   Updates the existing IMPack
    Public Shared Function UpdateIMPack() As Boolean

        Try
            'variable to store return values
            Dim retVal As Boolean = False

            Return retVal

        Catch ex As Exception
            Utils.LogException(CLASSNAME & ".UpdateIMPack, " & ex.Source, ex.Message)
        End Try

    End Function

    ''' Function Name       :    UninstallIMPack
    ''' Method              :    Public 
    ''' Parameters IN       :    String
    ''' Return              :    boolean
    ''' Called By           :    pack installer
    ''' Purpose             :    uninstalls IMPack 
    Public Shared Function UninstallIMPack(ByRef cmdLineParameter As String) As Boolean

        ' Split on "$$" makes "x$$Name$$Src$$Act$$Dest" into index 1 "Name" (pack name), 2 "Src"
        ' (source folder), 3 "Act" (action) and 4 "Dest" (destination path).
        Try
            'variable to store return values
            Dim retVal As Boolean = False

            'populating packinfo array
            Utils.PackInfo = Split(cmdLineParameter, "$$")

            'checking for the is action to package uninstalled  and updates the metadata

            UpdatePackMetaDataXML()

            retVal = True

            Return retVal

        Catch ex As Exception
            Utils.LogException(CLASSNAME & ".UninstallIMPack, " & ex.Source, ex.Message)
        End Try

    End Function

    ''' Function Name       :    UpdatePackMetaDataXML
    ''' Method              :    Public 
    ''' Called By           :    pack installer
    ''' Purpose             :    updates the pack.xml based on the pack status flag
    Public Shared Sub UpdatePackMetaDataXML()
        ' Dispatches on Utils.PackInfo(3), compared case-insensitively with the INSTALL, UPDATE
        ' and UNINSTALL strings. The save is the last step, so an exception anywhere before it
        ' leaves the file on disk unchanged.
        Dim xmlDoc As Xml.XmlDocument
        Dim packRootNode As Xml.XmlNode
        Dim packNode As Xml.XmlNode
        Dim attributeNode As Xml.XmlNode
        Dim referenceNode As Xml.XmlNode
        Dim packnodetype As Xml.XmlNodeType
        Dim childAttributeNode As Xml.XmlNode
        Dim childNodesCount As Integer
        Dim majorVersionAttributeName As String
        Dim minorVersionAttributeName As String
        Dim bDeleteXml As Boolean = False
        Dim sPackInstallerName As String = ""
        Dim sPackName As String

        Try
            'loading xml
            xmlDoc = Utils.LoadXML(Utils.PackXMLPath)

            'checking xml load is successful or not
            If IsNothing(xmlDoc) = False Then

                'gets the pack document node from 
                'tag defined as 'MAINPACK_XMLNODE
                packRootNode = xmlDoc.DocumentElement.SelectSingleNode("//" & _
                                            Utils.GetString("MAINPACK_XMLNODE"))
                'checking xmlroot node for null check
                If IsNothing(packRootNode) = False Then
                    'checking for package installed or uninstalled and accordingly
                    'updating the package metadata
                    If StrComp(Utils.PackInfo(3), Utils.GetString("INSTALL"), CompareMethod.Text) = 0 Then

                        'this will check whether the pack is already installed or not
                        'and if pack is already installed then it will not install again
                        If checkIfPackPresent(xmlDoc, _packInfoInst.Name) = False = True Then

                            'code to get the first node, the new pack node is inserted before it
                            referenceNode = packRootNode.ChildNodes.Item(0)

                            'creation of tag <pack>
                            packNode = xmlDoc.CreateNode(Xml.XmlNodeType.Element, _
                                            Utils.GetString("PACK_XMLNODE"), "")

                            'creation of name attribute
                            attributeNode = xmlDoc.CreateNode(Xml.XmlNodeType.Attribute, _
                                                Utils.GetString("ATTR_NAME"), "")
                            ' Install keys the entry by the config-file name, while update and
                            ' uninstall look it up by Utils.PackInfo(1). The two must match for a
                            ' later update or uninstall to find this entry. The "= False = True"
                            ' check above is evaluated left to right, so this block runs only when
                            ' the pack is absent.
                            attributeNode.Value = _packInfoInst.Name
                            packNode.Attributes.SetNamedItem(attributeNode)

                            'setting the pack path as attribute to pack node
                            attributeNode = xmlDoc.CreateNode(Xml.XmlNodeType.Attribute, _
                                            Utils.GetString("ATTR_PATH"), "")

                            attributeNode.Value = _packInfoInst.DestinationPath
                            packNode.Attributes.SetNamedItem(attributeNode)

                            'setting image as attribute to packnode
                            attributeNode = xmlDoc.CreateNode(Xml.XmlNodeType.Attribute, _
                                       "Image", "")
                            ' Codebase holds the image name read from the config's Image
                            ' attribute.
                            attributeNode.Value = _packInfoInst.Codebase
                            packNode.Attributes.SetNamedItem(attributeNode)

                            'setting description as attribute to packnode
                            attributeNode = xmlDoc.CreateNode(Xml.XmlNodeType.Attribute, _
                                       "Description", "")
                            attributeNode.Value = _packInfoInst.Description
                            packNode.Attributes.SetNamedItem(attributeNode)


                            'creating tag <version>
                            attributeNode = xmlDoc.CreateNode(Xml.XmlNodeType.Element, _
                                                Utils.GetString("ATTR_VERSION"), "")


                            'creating tag <major version> 
                            childAttributeNode = xmlDoc.CreateNode(Xml.XmlNodeType.Attribute, _
                                                        Utils.GetString("ATTR_MAJOR"), "")

                            ' Major and minor are kept as the strings read from the config; the
                            ' update branch later compares them as numbers.
                            childAttributeNode.Value = _packInfoInst.MajorVersion
                            attributeNode.Attributes.SetNamedItem(childAttributeNode)

                            'creating tag <minor version>
                            childAttributeNode = xmlDoc.CreateNode(Xml.XmlNodeType.Attribute, _
                                                        Utils.GetString("ATTR_MINOR"), "")
                            childAttributeNode.Value = _packInfoInst.MinorVersion
                            attributeNode.Attributes.SetNamedItem(childAttributeNode)
                            ' The version element is the only child appended to the pack node. The
                            ' update branch relies on this when it reads ChildNodes(0).
                            packNode.AppendChild(attributeNode)

                            ''creating attribute for installdate
                            attributeNode = xmlDoc.CreateNode(Xml.XmlNodeType.Attribute, _
                                        Utils.GetString("ATTR_INSTALLDATE"), "")
                            ' Date values are converted to text on assignment, so the stored
                            ' format follows the current culture.
                            attributeNode.Value = _packInfoInst.InstalledDate
                            packNode.Attributes.SetNamedItem(attributeNode)

                            ''creating attribute for modified date
                            attributeNode = xmlDoc.CreateNode(Xml.XmlNodeType.Attribute, _
                                                        Utils.GetString("ATTR_MODIFIEDDATE"), "")
                            ' When SetPackInfo saw no pack present, ModifiedDate is the Date
                            ' default and is written rather than omitted. referenceNode is the
                            ' first child, so the new pack goes first. If the root is empty,
                            ' InsertBefore with Nothing appends.
                            attributeNode.Value = _packInfoInst.ModifiedDate
                            packNode.Attributes.SetNamedItem(attributeNode)

                            'inserts the first child
                            packRootNode.InsertBefore(packNode, referenceNode)
                        End If

                    Else
                        ' Update finds the pack at any depth via "//". A missing pack is left
                        ' missing, not added.
                        If StrComp(Utils.PackInfo(3), Utils.GetString("UPDATE"), CompareMethod.Text) = 0 Then
                            'creation of node for updating purpose
                            packNode = packRootNode.SelectSingleNode("//" & _
                                             Utils.GetString("PACK_XMLNODE") & "[@Name='" & Utils.PackInfo(1) & "']")

                            'if package exists then only fields are updated
                            'other wise records is added catered  in install section above
                            If IsNothing(packNode) = False = True Then

                                'update modified date of pack
                                packNode.Attributes.GetNamedItem(Utils.GetString("ATTR_MODIFIEDDATE")).Value = Today.Date
                                childNodesCount = packNode.ChildNodes.Count

                                'taking child of belrivo node
                                attributeNode = packNode.ChildNodes(0)
                                ' ChildNodes(0) is taken to be the version element. If the pack
                                ' node has no children, attributeNode is Nothing and the checks
                                ' below throw, which is logged and skips the save.
                                majorVersionAttributeName = Utils.GetString("ATTR_MAJOR")
                                minorVersionAttributeName = Utils.GetString("ATTR_MINOR")

                                'if child is not null then update attributes
                                If IsNothing(attributeNode.Attributes(majorVersionAttributeName)) = False Then
                                    ' The values are compared as Double, so stored "02" and new
                                    ' "2" count as equal and nothing is rewritten. A non-numeric
                                    ' value on either side throws, which is logged and skips the
                                    ' save.
                                    If CDbl(attributeNode.Attributes(majorVersionAttributeName).Value) <> _packInfoInst.MajorVersion Then
                                        attributeNode.Attributes(majorVersionAttributeName).Value = _packInfoInst.MajorVersion
                                    End If
                                End If

                                'if child is not null then update attributes
                                If IsNothing(attributeNode.Attributes(minorVersionAttributeName)) = False Then
                                    ' Uses the same numeric comparison as the major version.
                                    If CDbl(attributeNode.Attributes(minorVersionAttributeName).Value) <> _packInfoInst.MinorVersion Then
                                        attributeNode.Attributes(minorVersionAttributeName).Value = _packInfoInst.MinorVersion
                                    End If
                                End If
                            End If
                        Else
                            If StrComp(Utils.PackInfo(3), Utils.GetString("UNINSTALL"), CompareMethod.Text) = 0 Then
                                'creation of node for updating purpose
                                packNode = packRootNode.SelectSingleNode("//" & _
                                                 Utils.GetString("PACK_XMLNODE") & "[@Name='" & Utils.PackInfo(1) & "']")
                                'if node is empty that means pack not present
                                If IsNothing(packNode) Then
                                    'if one of the main packs is being uninstalled then the
                                    'other main pack name is looked up instead

                                    If Utils.PackInfo(1).ToLower.Equals(Utils.GetString("ESSENTIAL_PACK_NAME").ToLower) Then
                                        ' When the named pack is missing, ESSENTIAL_PACK_NAME and
                                        ' ZEST_PACK_NAME stand in for each other, matched
                                        ' case-insensitively. Uninstalling either removes
                                        ' whichever of the two is registered.
                                        sPackName = Utils.GetString("ZEST_PACK_NAME")
                                    ElseIf Utils.PackInfo(1).ToLower.Equals(Utils.GetString("ZEST_PACK_NAME").ToLower) Then
                                        sPackName = Utils.GetString("ESSENTIAL_PACK_NAME")
                                    End If
                                    packNode = packRootNode.SelectSingleNode("//" & _
                                      Utils.GetString("PACK_XMLNODE") & "[@Name='" & sPackName & "']")

                                End If

                                If IsNothing(packNode) = False Then
                                    ' A count of 1 means this is the last node under its parent,
                                    ' so the registry file is deleted rather than saved empty.
                                    If packNode.ParentNode.ChildNodes.Count = 1 Then
                                        bDeleteXml = True
                                    End If
                                    ' Removed through ParentNode because the "//" lookup can find
                                    ' the node at any depth.
                                    packNode.ParentNode.RemoveChild(packNode)
                                End If

                            End If


                        End If

                    End If

                End If

            End If

            'deletes the file if the last node is removed, otherwise saves it
            If bDeleteXml Then
                ' Once the file is gone, the next install copies a fresh registry from the pack
                ' source in CheckNCopyPackXML.
                System.IO.File.Delete(Utils.PackXMLPath)
                Utils.UpdatePackMetaDataStatus()
            Else
                ' Saved even when no branch changed anything; an unrecognised action rewrites the
                ' loaded document as it is.
                xmlDoc.Save(Utils.PackXMLPath)
            End If

        Catch ex As Exception
            Utils.LogException(CLASSNAME & ".UpdatePackMetaDataXML, " & ex.Source, ex.Message)
        Finally
            xmlDoc = Nothing
            packRootNode = Nothing
            packNode = Nothing
            attributeNode = Nothing
            packnodetype = Nothing
            referenceNode = Nothing
            childAttributeNode = Nothing
        End Try

    End Sub

    ''' Function Name       :   SetPackInfo
    ''' Method              :   Private 
    ''' Return              :   boolean ,success or failure
    ''' Called By           :   Installer class constructor
    ''' Purpose             :   reads the pack information from the config file
    Private Shared Function SetPackInfo() As Boolean

        ' Fills the shared PackInfo from the config document element and its version node. Returns
        ' True only when the config and its MAINCONFIG_XMLNODE node were found and every step
        ' through DestinationPath succeeded. Fields read before a failure stay set.
        Dim retVal As Boolean
        Dim majorVersionAttributeName As String
        Dim minorVersionAttributeName As String
        Dim configRootNode As Xml.XmlNode
        Dim versionNode As Xml.XmlNode


        Try

            'setting return flag to fail
            retVal = False

            'instance is recreated as a new instance is to be created
            'while installing a new pack
            If IsNothing(_packInfoInst) Then
                ' Runs only when no instance exists. The constructor has already assigned a fresh
                ' one, so normally that one is reused.
                _packInfoInst = New PackInfo()
            End If

            'load the config file for belrivo application path
            Utils.LoadConfigFile()


            If IsNothing(Utils.XmlConfigDocument) = False Then

                'gets the pack document node from 
                configRootNode = Utils.XmlConfigDocument.DocumentElement.SelectSingleNode _
                                            ("//" & Utils.GetString("MAINCONFIG_XMLNODE"))
                'checking xmlroot node for null check
                If IsNothing(configRootNode) = False Then
                    'gets the package name value from i_config.xml under maincofig tag
                    If IsNothing(Utils.XmlConfigDocument.DocumentElement.Attributes(Utils.GetString( _
                            "ATTR_NAME"))) = False Then
                        ' The name comes from the document element's attribute; the MAINCONFIG
                        ' node only decides whether the reads happen.
                        _packInfoInst.Name = Utils.XmlConfigDocument.DocumentElement.Attributes( _
                                                                Utils.GetString("ATTR_NAME")).Value
                    End If

                    'gets the packversion value from i_config.xml under version subtag under maincofig tag
                    'and also set the MajorVersion and MinorVersion value of pack info
                    versionNode = configRootNode.SelectSingleNode("//" & _
                                                    Utils.GetString("ATTR_VERSION"))

                    ' A path starting with "//" searches the whole document, not only under
                    ' configRootNode, so the first version element anywhere is used.
                    If IsNothing(versionNode) = False Then

                        'version number attribute extraction
                        majorVersionAttributeName = Utils.GetString("ATTR_MAJOR")
                        'checking for the not nothing
                        If IsNothing(versionNode.Attributes(majorVersionAttributeName)) = False Then
                            _packInfoInst.MajorVersion = versionNode.Attributes(majorVersionAttributeName).Value
                        End If


                        'version id attribute extraction
                        minorVersionAttributeName = Utils.GetString("ATTR_MINOR")
                        'checking for the not nothing
                        If IsNothing(versionNode.Attributes(minorVersionAttributeName)) = False Then
                            _packInfoInst.MinorVersion = versionNode.Attributes(minorVersionAttributeName).Value
                        End If

                    End If

                    If IsNothing(Utils.XmlConfigDocument.DocumentElement.Attributes( _
                                    Utils.GetString("ATTR_IDX"))) = False Then
                    End If

                    If IsNothing(Utils.XmlConfigDocument.DocumentElement.Attributes( _
                                          Utils.GetString("ATTR_FLASH"))) = False Then
                    End If

                    'code to get the image name
                    If IsNothing(Utils.XmlConfigDocument.DocumentElement.Attributes("Image")) = False Then
                        ' The Image attribute goes into Codebase, which the registry writes back
                        ' as Image.
                        _packInfoInst.Codebase = Utils.XmlConfigDocument.DocumentElement.Attributes("Image").Value
                    End If

                    If IsNothing(Utils.XmlConfigDocument.DocumentElement.Attributes("Description")) = False Then
                        _packInfoInst.Description = Utils.XmlConfigDocument.DocumentElement.Attributes("Description").Value
                    End If

                    'set the Install date/Modified date
                    If Utils.IsPackPresent = False Then
                        ' Utils.IsPackPresent is read as it stands at this point; in this class
                        ' only IsIMPackExists sets it. A new pack gets today's install date and
                        ' the Date default as modified date. An existing pack only gets a new
                        ' modified date.
                        _packInfoInst.InstalledDate = Today.Date
                        _packInfoInst.ModifiedDate = Nothing
                    Else
                        _packInfoInst.ModifiedDate = Today.Date
                    End If

                    'this is set from the commandline arguments
                    _packInfoInst.DestinationPath = Utils.PackInfo(4)

                    'code for flagging setting to true
                    retVal = True
                End If

            End If
            ' True is reached only after DestinationPath is read from Utils.PackInfo(4). With
            ' fewer than five parts the index throws, the error is logged and the function returns
            ' False.
            Return retVal

        Catch ex As Exception
            Utils.LogException(CLASSNAME & ".SetPackInfo, " & ex.Source, ex.Message)
        Finally
            configRootNode = Nothing
            versionNode = Nothing
        End Try

    End Function

    ''' Function Name       :   CheckNCopyPackXML
    ''' Method              :   Private 
    ''' Called By           :   pack installer
    ''' Purpose             :   checks and copies the Pack.xml file to the pack
    '''                       directory under db/meta_data_repository
    Private Shared Sub CheckNCopyPackXML()

        Try

            ' The file is copied only when missing, so an existing registry that holds other packs
            ' is never overwritten. The source is the folder in Utils.PackInfo(2) plus
            ' PACKXML_FILENAME.
            If System.IO.File.Exists(Utils.PackXMLPath) = False Then
                'code to get pack.xml file from the pack as
                'referred in the CD Structure doc.
                'C:\<<Flash>>\pack\db\meta_data_repository and paste it to 
                'INSTALL_DIR\BIN\db\meta_data_repository\imMetadata

                System.IO.File.Copy(Utils.PackInfo(2) & "\" & Utils.GetString _
                                               ("PACKXML_FILENAME"), Utils.PackXMLPath)
            End If

        Catch ex As Exception
            Utils.LogException(CLASSNAME & ".CheckNCopyPackXML, " & ex.Source, ex.Message)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' this function finds a pack in metadata xml
    ''' </summary>
    ''' <param name="prmXmlDoc">pack meta data xml</param>
    ''' <param name="prmsPackName">pack name to search in pacmetadata</param>
    ''' <returns>boolen, either found or not</returns>
    Private Shared Function checkIfPackPresent(ByRef prmXmlDoc As Xml.XmlDocument, _
                                        ByRef prmsPackName As String) As Boolean

        ' Matches only pack nodes directly under a MAINPACK_XMLNODE element, while update and
        ' uninstall accept a pack node at any depth. The Name match is case-sensitive, unlike the
        ' action comparisons. Errors are logged and reported as absent, so install would then add
        ' the pack.
        Dim tempPackNode As Xml.XmlNode = Nothing

        Try

            'gets the pack node with the particular name, if the node is not empty that means the
            'pack is there and installed earlier

            tempPackNode = prmXmlDoc.DocumentElement.SelectSingleNode( _
                     "//" & Utils.GetString("MAINPACK_XMLNODE") & "/" & Utils.GetString _
                                                ("PACK_XMLNODE") & "[@Name='" & prmsPackName & "']")
            If tempPackNode Is Nothing Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Utils.LogException(CLASSNAME & ".checkIfPackPresent, " & ex.Source, ex.Message)
            Return False
        End Try
    End Function

End Class
