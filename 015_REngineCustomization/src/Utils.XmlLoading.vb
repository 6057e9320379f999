' Utility routines that load XML documents that may be encrypted, look up interaction entries in a
' decrypted category file, collapse repeated backslashes in paths, check the registry and network,
' and show message boxes. LoadXML uses CheckIfEncrypted to choose between decrypting the file
' through the crypto layer and reading it straight from disk. GetIDXName gets its document through
' GetDecryptedXMLString, which hands the work to DecryptXML, and then queries the result with
' XPath. Most methods catch exceptions, log them through LogException with a method tag, and then
' end without a Return, so the caller gets Nothing or False.
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.IO
Imports Microsoft.Win32


Partial Public NotInheritable Class Utils

#Region "General"

    ''' <summary>
    ''' Loads the XML Doc
    ''' </summary>
    ''' <param name="pstrXMLFileName">Full path to the XML file</param>
    ''' <returns>XML document</returns>
    Public Shared Function LoadXML(ByVal pstrXMLFileName As String) As System.Xml.XmlDocument
        Dim xmldoc As System.Xml.XmlDocument
        Dim objFusionLayerCrypto As FusionCryptoLayer.FusionCryptography
        Dim strXML As String
        Try
            ' An empty path throws, and so does Nothing, because in VB Nothing <> "" is False. The
            ' catch below logs the exception and the function returns Nothing.
            If pstrXMLFileName <> "" Then
                xmldoc = New System.Xml.XmlDocument()
                objFusionLayerCrypto = New FusionCryptoLayer.FusionCryptography()
                If IsNothing(objFusionLayerCrypto) Then
                    Exit Try
                End If
                ' Encrypted files are decrypted to a string by DecryptIDX and parsed with LoadXml.
                ' Plain files are read straight from disk with Load.
                If (CheckIfEncrypted(pstrXMLFileName)) Then
                    strXML = objFusionLayerCrypto.DecryptIDX(pstrXMLFileName)
                    xmldoc.LoadXml(strXML)
                Else
                    xmldoc.Load(pstrXMLFileName)
                End If

            Else
                Throw New Exception(My.Resources.Resource.str284)
            End If
            ' This line is reached only when loading succeeded. On any failure the catch logs and
            ' the function falls through, so callers must expect Nothing.
            Return xmldoc
        Catch ex As Exception
            LogException(ex, "Utils.LoadXML")
        Finally
            ' Only the local reference is cleared here. No dispose or close is called on the
            ' crypto object.
            If Not IsNothing(objFusionLayerCrypto) Then
                objFusionLayerCrypto = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Replaces duplicate multiple slashes in path with one slash
    ''' </summary>
    ''' <param name="pstrPath">Original Path</param>
    ''' <returns>Modified path with duplicate slashes replaced</returns>
    Public Shared Function ReplaceSlashes(ByVal pstrPath As String) As String

        Try
            Dim strPattern As String
            Dim strReplaceWith As String = "\"

            ' The pattern matches runs of two or more backslashes and replaces each run with one.
            ' For example, "C:\\Packs\\\IDX" becomes "C:\Packs\IDX". Forward slashes are never
            ' matched.
            strPattern = "\\{2,}"
            ' When nothing matches, the original string is returned as it is. A Nothing path makes
            ' Regex throw, which is logged, and the result is Nothing.
            If (Regex.IsMatch(pstrPath, strPattern)) Then
                Return Regex.Replace(pstrPath, strPattern, strReplaceWith)
            Else
                Return pstrPath
            End If

        Catch ex As Exception
            LogException(ex, "Utils.ReplaceSlashes")
        Finally

        End Try

    End Function
    ''' <summary>
    ''' Gets the decrypted content of the passed XML file
    ''' </summary>
    ''' <param name="pstrXmlPath">XML file path</param>
    ''' <returns>String containing the decrypted content of the passed XML file</returns>
    Public Shared Function GetDecryptedXMLString(ByVal pstrXmlPath As String) As String
        Dim objStreamReader As StreamReader
        Try
            Dim strXMLData As String
            ' DecryptXML does the decryption. This wrapper adds its own log tag and returns
            ' Nothing when decryption fails.
            strXMLData = DecryptXML(pstrXmlPath)
            Return strXMLData
        Catch ex As Exception
            LogException(ex, "Utils.GetDecryptedXMLString")
        Finally
            If (Not IsNothing(objStreamReader)) Then
                objStreamReader = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Decrypts the passed file
    ''' </summary>
    ''' <param name="pstrEncryptedFile">Full path of the encrypted file</param>
    ''' <returns>Decrypted string</returns>
    Public Shared Function DecryptXML(ByVal pstrEncryptedFile As String) As String
        Dim objFusionLayerCrypto As FusionCryptoLayer.FusionCryptography
        Try
            objFusionLayerCrypto = New FusionCryptoLayer.FusionCryptography()
            If Not (IsNothing(objFusionLayerCrypto)) Then
                ' This uses DecryptCategories, which is a different routine from the DecryptIDX
                ' call that LoadXML uses for encrypted files.
                Return objFusionLayerCrypto.DecryptCategories(pstrEncryptedFile)
            End If
        Catch exp As Exception
            LogException(exp, "Utils.DecryptXML")
        Finally
            If Not IsNothing(objFusionLayerCrypto) Then
                objFusionLayerCrypto = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    '''Returns Activity Name i.e Name of XML file 
    ''' </summary>
    ''' <param name="pstrCategory">name of the category as displayed in Raptivity</param>
    ''' <param name="pstrName">Name of the Interaction as displayed in Raptivity</param>
    Public Shared Function GetIDXName(ByVal pstrPackPath As String, ByVal pstrCategory As String, ByVal pstrName As String) As String
        Try
            Dim xmlDocument As Xml.XmlDocument
            Dim xmlNode As Xml.XmlNode
            Dim strXMLString As String
            Dim strXMLFilePath As String
            Dim strReturn As String
            ' VB treats "" = Nothing as True, so both an empty and a missing pack path fall back
            ' to the category file of the essential pack under the application path. Otherwise the
            ' file is read from the given pack's IDX folder.
            If (pstrPackPath = Nothing) Then
                strXMLFilePath = GetRaptivityApplicationPath() & "\IM_Packs\" & INIManager.EssentialPackName & "\IDX\ActivitiesCatagories.dll"
            Else
                strXMLFilePath = pstrPackPath & "\IDX\ActivitiesCatagories.dll"
            End If
            xmlDocument = New Xml.XmlDocument()
            If Not IsNothing(xmlDocument) Then
                strXMLString = GetDecryptedXMLString(strXMLFilePath)
                If Not IsNothing(xmlDocument) Then
                    xmlDocument.LoadXml(strXMLString)
                    ' The display name is first matched against the name attribute. Only if no
                    ' node matches is the originalName attribute tried.
                    xmlNode = xmlDocument.DocumentElement.SelectSingleNode("//Interaction[@name=""" & pstrName & """]")
                    If Not xmlNode Is Nothing Then
                        ' A matching node without an xmlFile attribute leaves strReturn unset, so
                        ' Nothing is returned.
                        If Not (xmlNode.Attributes("xmlFile") Is Nothing) Then
                            strReturn = xmlNode.Attributes("xmlFile").Value
                        End If
                    Else
                        xmlNode = xmlDocument.DocumentElement.SelectSingleNode("//Interaction[@originalName=""" & pstrName & """]")
                        If Not xmlNode Is Nothing Then
                            If Not (xmlNode.Attributes("xmlFile") Is Nothing) Then
                                strReturn = xmlNode.Attributes("xmlFile").Value
                            End If
                        End If
                    End If
                End If
            End If

            Return strReturn
        Catch ex As Exception
            LogException(ex, "Utils.GetIDXName")
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Determine if prepackaged pack is installed
    ''' </summary>
    Public Shared Function IsOldPackInstalled(ByVal prmsPackName As String) As Boolean

        Try
            ' The key is opened read-only: the resource prefix, then the pack name, then "\1.0".
            ' If the key exists the pack counts as installed, and the key is closed at once. A
            ' missing key gives False. An exception is logged and the function falls through to
            ' False.
            Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey(GetString(294) & prmsPackName & "\1.0", False)

            If (Not IsNothing(regKey)) Then
                regKey.Close()
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogException(ex, "Utils.IsPackInstalled")
        End Try
    End Function
    ''' <summary>
    ''' Show message
    ''' </summary>
    Public Shared Function ShowMessage(ByVal prmsPrmopt As String, ByVal prmsCaption As String, ByVal prmButtons As MsgBoxStyle) As DialogResult
        ' MsgBox takes the style before the caption, so the arguments are reordered. Its
        ' MsgBoxResult becomes a DialogResult, whose numeric values match.
        Return MsgBox(prmsPrmopt, prmButtons, prmsCaption)
    End Function


    Public Shared Function IsConnectionAvailable() As Boolean


        ' The URI is built outside the Try, so a malformed address throws to the caller instead of
        ' returning False.
        Dim objConnection As System.Uri = New System.Uri(GetString(231))
        Dim objWebRequest As System.Net.WebRequest = System.Net.WebRequest.Create(objConnection)
        Dim objWebResponse As System.Net.WebResponse
        Try

            ' Any response counts as connected. Every exception, including an HTTP error status
            ' raised as WebException, returns False without logging.
            objWebResponse = objWebRequest.GetResponse()
            objWebResponse.Close()
            objWebRequest = Nothing
            Return True
        Catch exp As Exception
            objWebRequest = Nothing
            Return False

        End Try
    End Function


    Private Shared Function GetLink(ByVal txt As String) As String
        If (Not txt.ToLower.Contains("mailto")) Then
            txt = txt.Trim("<"c).Trim(">"c)
            If (Not txt.ToLower.Contains("http://") AndAlso Not txt.ToLower.Contains("https://") AndAlso Not txt.ToLower.Contains("ftp://")) Then
                txt = "http://" + txt.Trim
            End If
        End If
        Return txt
    End Function

#End Region

End Class
