Option Explicit On

Imports System.IO
Imports System.Xml

' ==============================================================
' COMPONENT:   REngineManifestMaker
' DESCRIPTION: Writes the package descriptors of a published interaction: imsmanifest.xml for
'              SCORM 1.2 and SCORM 2004, and tincan.xml for Tin Can. Both name <name>.html, the
'              page the publish writes, as the launch file.
' ==============================================================
Public Class CManifestMaker

#Region "Constants"
    Private Const CLASSNAME As String = "CManifestMaker"
    Private Const CONST_MANIFEST_FILE As String = "imsmanifest.xml"
    Private Const CONST_TINCAN_FILE As String = "tincan.xml"
    ''' <summary>
    ''' The content packaging and ADL namespaces are picked by SCORM version in CreateManifestXML;
    ''' the xsi namespace carries schemaLocation.
    ''' </summary>
    Private Const CONST_ADLCP12 As String = "http://www.adlnet.org/xsd/adlcp_rootv1p2"
    Private Const CONST_IMSCP12 As String = "http://www.imsproject.org/xsd/imscp_rootv1p1p2"
    Private Const CONST_ADLCP2004 As String = "http://www.adlnet.org/xsd/adlcp_v1p3"
    Private Const CONST_IMSCP2004 As String = "http://www.imsglobal.org/xsd/imscp_v1p1"
    Private Const CONST_XSI As String = "http://www.w3.org/2001/XMLSchema-instance"
    Private Const CONST_TINCAN_NS As String = "http://projecttincan.com/tincan.xsd"
    ' The activity id prefix the generated TincanFunctions.js uses for its course activity.
    Private Const CONST_TINCAN_ID As String = "http://www.scorm.com/"
#End Region

    ''' <summary>
    ''' Shared by all instances; every failure in this class is logged through it to
    ''' IB_ErrorLog.txt.
    ''' </summary>
    Private Shared ExceptionLogger As New FusionExceptionHandler.ExceptionHandler

    ''' <summary>
    ''' Writes imsmanifest.xml into pstrPublishPath: one organization with one item, and one SCO
    ''' resource launched by pstrInteractivityName.html that lists every file of the folder (the
    ''' schema files and the manifest itself excepted). pbIsScorm2004 picks the SCORM 2004 (CAM
    ''' 1.3) vocabulary, otherwise SCORM 1.2. Returns 1 when written, 0 on any failure.
    ''' </summary>
    Public Function CreateManifestXML(ByVal pstrPublishPath As String, ByVal pstrInteractivityName As String, ByVal pbIsScorm2004 As Boolean) As Long
        Dim lobjManifestDoc As XmlDocument
        Dim lobjManifestNode As XmlElement
        Dim lobjNode As XmlElement
        Dim lobjOrganization As XmlElement
        Dim lobjItem As XmlElement
        Dim lobjResource As XmlElement
        Dim lobjFileNode As XmlElement
        Dim lstrCPNamespace As String
        Dim lstrADLNamespace As String
        Dim lstrIdentifier As String
        Try
            ' Every package element goes into the content packaging namespace; the ADL namespace
            ' is used only for the scormtype attribute.
            If pbIsScorm2004 Then
                lstrCPNamespace = CONST_IMSCP2004
                lstrADLNamespace = CONST_ADLCP2004
            Else
                lstrCPNamespace = CONST_IMSCP12
                lstrADLNamespace = CONST_ADLCP12
            End If
            ' One identifier serves all ids, told apart by prefix; the item's identifierref must
            ' equal the resource's id, so "Quiz One" gives ITEM_Quiz_One pointing at RES_Quiz_One.
            lstrIdentifier = GetIdentifier(pstrInteractivityName)

            lobjManifestDoc = New XmlDocument
            lobjManifestDoc.AppendChild(lobjManifestDoc.CreateXmlDeclaration("1.0", "UTF-8", Nothing))
            ' Created in the packaging namespace without a prefix, so the saved root declares it
            ' as the default namespace and the child elements created in the same namespace need
            ' no prefix.
            lobjManifestNode = lobjManifestDoc.CreateElement("manifest", lstrCPNamespace)
            lobjManifestNode.SetAttribute("identifier", "MANIFEST_" & lstrIdentifier)
            lobjManifestNode.SetAttribute("version", "1.0")
            ' Declares the adlcp and xsi prefixes on the root, so attributes later set in those
            ' namespaces, such as scormtype and schemaLocation, are written with these prefixes.
            lobjManifestNode.SetAttribute("xmlns:adlcp", lstrADLNamespace)
            lobjManifestNode.SetAttribute("xmlns:xsi", CONST_XSI)
            If pbIsScorm2004 Then
                ' schemaLocation pairs each namespace with an .xsd file name relative to the
                ' manifest, so those schema files belong beside it; GetPackageFiles leaves them
                ' out of the file list.
                lobjManifestNode.SetAttribute("schemaLocation", CONST_XSI, CONST_IMSCP2004 & " imscp_v1p1.xsd " & CONST_ADLCP2004 & " adlcp_v1p3.xsd")
            Else
                ' SCORM 1.2 also names the IMS metadata schema, which the 2004 branch does not.
                lobjManifestNode.SetAttribute("schemaLocation", CONST_XSI, CONST_IMSCP12 & " imscp_rootv1p1p2.xsd http://www.imsglobal.org/xsd/imsmd_rootv1p2p1 imsmd_rootv1p2p1.xsd " & CONST_ADLCP12 & " adlcp_rootv1p2.xsd")
            End If
            lobjManifestDoc.AppendChild(lobjManifestNode)

            'metadata
            lobjNode = lobjManifestDoc.CreateElement("metadata", lstrCPNamespace)
            ' AppendChild returns the appended element, which lets its text be set on the same
            ' line.
            lobjNode.AppendChild(lobjManifestDoc.CreateElement("schema", lstrCPNamespace)).InnerText = "ADL SCORM"
            lobjNode.AppendChild(lobjManifestDoc.CreateElement("schemaversion", lstrCPNamespace)).InnerText = IIf(pbIsScorm2004, "CAM 1.3", "1.2")
            lobjManifestNode.AppendChild(lobjNode)

            'organizations: one item pointing at the one resource
            lobjNode = lobjManifestDoc.CreateElement("organizations", lstrCPNamespace)
            ' default must name an organization identifier, here the only one.
            lobjNode.SetAttribute("default", "ORG_" & lstrIdentifier)
            lobjOrganization = lobjManifestDoc.CreateElement("organization", lstrCPNamespace)
            lobjOrganization.SetAttribute("identifier", "ORG_" & lstrIdentifier)
            ' Titles keep the name as given; only identifiers are reduced by GetIdentifier.
            lobjOrganization.AppendChild(lobjManifestDoc.CreateElement("title", lstrCPNamespace)).InnerText = pstrInteractivityName
            lobjItem = lobjManifestDoc.CreateElement("item", lstrCPNamespace)
            lobjItem.SetAttribute("identifier", "ITEM_" & lstrIdentifier)
            lobjItem.SetAttribute("identifierref", "RES_" & lstrIdentifier)
            lobjItem.SetAttribute("isvisible", "true")
            lobjItem.AppendChild(lobjManifestDoc.CreateElement("title", lstrCPNamespace)).InnerText = pstrInteractivityName
            lobjOrganization.AppendChild(lobjItem)
            lobjNode.AppendChild(lobjOrganization)
            lobjManifestNode.AppendChild(lobjNode)

            'resources
            lobjNode = lobjManifestDoc.CreateElement("resources", lstrCPNamespace)
            lobjResource = lobjManifestDoc.CreateElement("resource", lstrCPNamespace)
            lobjResource.SetAttribute("identifier", "RES_" & lstrIdentifier)
            lobjResource.SetAttribute("type", "webcontent")
            ' SCORM 1.2 spells the attribute scormtype, SCORM 2004 scormType.
            lobjResource.SetAttribute(IIf(pbIsScorm2004, "scormType", "scormtype"), lstrADLNamespace, "sco")
            ' The launch page is <name>.html in the package root; it is expected to be among the
            ' files listed below.
            lobjResource.SetAttribute("href", pstrInteractivityName & ".html")
            ' Lists every file under the publish folder, subfolders included, so anything left
            ' there from earlier publishes goes into the package too.
            For Each lstrFile As String In GetPackageFiles(pstrPublishPath)
                lobjFileNode = lobjManifestDoc.CreateElement("file", lstrCPNamespace)
                lobjFileNode.SetAttribute("href", lstrFile)
                lobjResource.AppendChild(lobjFileNode)
            Next
            lobjNode.AppendChild(lobjResource)
            lobjManifestNode.AppendChild(lobjNode)

            ' Save replaces an existing manifest; the file list was built before, and excludes the
            ' manifest by name anyway.
            lobjManifestDoc.Save(Path.Combine(pstrPublishPath, CONST_MANIFEST_FILE))
            ' Success is reported as a number: 1 when saved, 0 after any exception, including a
            ' missing publish folder.
            Return 1
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".CreateManifestXML")
            Return 0
        Finally
            lobjManifestDoc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes tincan.xml into pstrPublishPath: one course activity whose launch is
    ''' pstrInteractivityName.html. Returns False on any failure.
    ''' </summary>
    Public Function CreateTincanXML(ByVal pstrPublishPath As String, ByVal pstrInteractivityName As String) As Boolean
        Dim lobjTincanDoc As XmlDocument
        Dim lobjRoot As XmlElement
        Dim lobjActivities As XmlElement
        Dim lobjActivity As XmlElement
        Dim lobjNode As XmlElement
        Try
            lobjTincanDoc = New XmlDocument
            lobjTincanDoc.AppendChild(lobjTincanDoc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
            lobjRoot = lobjTincanDoc.CreateElement("tincan", CONST_TINCAN_NS)
            lobjTincanDoc.AppendChild(lobjRoot)
            lobjActivities = lobjTincanDoc.CreateElement("activities", CONST_TINCAN_NS)
            lobjRoot.AppendChild(lobjActivities)

            lobjActivity = lobjTincanDoc.CreateElement("activity", CONST_TINCAN_NS)
            lobjActivity.SetAttribute("id", CONST_TINCAN_ID & pstrInteractivityName.Replace(" ", "_"))
            lobjActivity.SetAttribute("type", "http://adlnet.gov/expapi/activities/course")
            lobjActivities.AppendChild(lobjActivity)

            lobjActivity.AppendChild(lobjTincanDoc.CreateElement("name", CONST_TINCAN_NS)).InnerText = pstrInteractivityName
            lobjNode = lobjTincanDoc.CreateElement("description", CONST_TINCAN_NS)
            lobjNode.SetAttribute("lang", "en-US")
            lobjNode.InnerText = pstrInteractivityName
            lobjActivity.AppendChild(lobjNode)
            lobjNode = lobjTincanDoc.CreateElement("launch", CONST_TINCAN_NS)
            lobjNode.SetAttribute("lang", "en-us")
            ' The launch is relative to tincan.xml, hence the bare page name.
            lobjNode.InnerText = pstrInteractivityName & ".html"
            lobjActivity.AppendChild(lobjNode)

            lobjTincanDoc.Save(Path.Combine(pstrPublishPath, CONST_TINCAN_FILE))
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".CreateTincanXML")
            Return False
        Finally
            lobjTincanDoc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The files of the package relative to its folder, with "/" separators, for example
    ''' "Quiz.html" and "media/Quiz.js". The manifest and the schema files are left out.
    ''' </summary>
    Private Function GetPackageFiles(ByVal pstrPublishPath As String) As List(Of String)
        Dim lobjFiles As New List(Of String)
        Dim lobjFolder As New DirectoryInfo(pstrPublishPath)
        ' Trimming a trailing separator makes the root end without one, so Substring(Length + 1)
        ' drops exactly the separator after it: root "C:\pub\" becomes "C:\pub", and
        ' "C:\pub\media\Quiz.js" becomes "media/Quiz.js".
        Dim lstrRoot As String = lobjFolder.FullName.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        Dim lstrRelative As String
        ' Searches all subfolders; a missing folder throws here, and CreateManifestXML logs it and
        ' returns 0.
        For Each lobjFile As FileInfo In lobjFolder.GetFiles("*", SearchOption.AllDirectories)
            lstrRelative = lobjFile.FullName.Substring(lstrRoot.Length + 1).Replace("\", "/")
            ' Both tests ignore case, so IMSManifest.XML and .XSD files in any subfolder are left
            ' out as well.
            If StrComp(lobjFile.Name, CONST_MANIFEST_FILE, CompareMethod.Text) <> 0 And StrComp(lobjFile.Extension, ".xsd", CompareMethod.Text) <> 0 Then
                lobjFiles.Add(lstrRelative)
            End If
        Next
        ' An ordinal sort gives the same order under every culture; capitals sort before lower
        ' case, so "Z.js" precedes "a.js".
        lobjFiles.Sort(StringComparer.Ordinal)
        Return lobjFiles
    End Function

    ''' <summary>
    ''' Identifiers are XML IDs: letters, digits and "_" only, so "Quiz One-2" gives "Quiz_One_2".
    ''' </summary>
    Private Function GetIdentifier(ByVal pstrName As String) As String
        Dim lobjIdentifier As New System.Text.StringBuilder
        ' Every character other than a letter or digit becomes "_", so the length never changes,
        ' and Unicode letters count as letters. An empty name gives an empty string, and the ids
        ' are then just their prefixes.
        For Each lchrName As Char In pstrName
            If Char.IsLetterOrDigit(lchrName) Then
                lobjIdentifier.Append(lchrName)
            Else
                lobjIdentifier.Append("_"c)
            End If
        Next
        Return lobjIdentifier.ToString()
    End Function

    ''' <summary>
    ''' Logs to IB_ErrorLog.txt, the same file the AICC writer uses, with the method named as the
    ''' error source.
    ''' </summary>
    Private Shared Sub LogException(ByRef pObjException As Exception, ByVal pstrErrorSource As String)
        ExceptionLogger.LogException(pObjException, "IB_ErrorLog.txt", pstrErrorSource, "")
    End Sub

End Class
