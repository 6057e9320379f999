Option Explicit On

Imports Microsoft.VisualBasic

Imports FusionExceptionHandler.ExceptionHandler
Imports System.Xml
Imports REnginePathManager.REnginePathManager

' ==============================================================
' COMPONENT:   REnginePublisher
'
' VERSION :    Branched from VB6 version 10.3.0
'              Rel 11.3: Converted to VB.Net
' DESCRIPTION: This class contains miscellaneous utility
' EXTENDS:     None
' ==============================================================
Public Class Utils

    '==================
    ' Constants
    '==================
    Const CLASSNAME = "Utils"
    '==================
    ' Variables
    '==================
    Public Shared AllUsersApplicationDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
    Public Shared ExceptionLogger As New FusionExceptionHandler.ExceptionHandler()
    Public Shared AS3StringSeparator As String = "#@@R@@#"
    Public Shared AS3AppendString As String = "_AS3"
    Private Shared _ResourceManagerObject As Resources.ResourceManager
    Public Shared mgstrPicturePath, mgstrSoundPath, mgstrVideoPath As String
    Public Shared INIManager As REnginePathManager.REnginePathManager.INIFile

    ' ReleaseSpecificChanges:
    '10.3.4.3 - Added getter
    Public Shared Function GetString(ByRef pId As String) As String
        ' Builds the resource manager on first use. A missing key returns Nothing, while any
        ' thrown error is logged and gives an empty string.
        Try
            If (_ResourceManagerObject Is Nothing) Then
                _ResourceManagerObject = Utils.GetResourceManager
            End If
            Return _ResourceManagerObject.GetString(pId)
        Catch ex As Exception
            LogException(ex, "Utils.GetString")
            Return ""
        Finally
        End Try
    End Function

    Public Shared Sub LogException(ByRef [pObjException] As Exception, pstrErrorSource As String)
        ' Every error goes to IB_ErrorLog.txt, tagged with the caller's source name.
        ExceptionLogger.LogException(pObjException, "IB_ErrorLog.txt", pstrErrorSource, "")
    End Sub

    '10.3.2 End
    '10.3.2 - Handles the old extension idx in idx file and renames it to compatible iext
    'Renames the dll with new extension
    Public Shared Function GetIDXWithCompatibleExtension(ByVal prmsFolderPath As String, ByVal prmsDLLFileName As String, ByVal prmsINTFileName As String) As String
        Dim lintIndex As Integer
        Dim lstrNewDLLFileName As String
        Dim lstrDllExtensionWithoutDot As String
        Dim objFleSystemObject As Object
        Dim docINT As XmlDocument
        Dim nodeInteractivity As XmlNode
        Dim returnVal As String

        Try
            lstrNewDLLFileName = prmsDLLFileName

            lintIndex = lstrNewDLLFileName.LastIndexOf(".")
            ' Takes the three characters after the last dot, so "quiz.dll" gives "dll". If fewer
            ' than three follow, this throws and the function returns Nothing.
            lstrDllExtensionWithoutDot = lstrNewDLLFileName.Substring(startIndex:=lintIndex + 1, length:=3)

            ' Only a dll extension, in any case, is renamed. Any other name is returned unchanged.
            If StrComp(LCase(lstrDllExtensionWithoutDot), "dll", CompareMethod.Text) = 0 Then
                lstrNewDLLFileName = prmsDLLFileName
                lintIndex = lstrNewDLLFileName.LastIndexOf(".")
                ' The new name keeps the base name and appends the localized IDXExtension string,
                ' so "quiz.dll" becomes "quiz" plus that extension.
                lstrNewDLLFileName = lstrNewDLLFileName.Substring(0, lintIndex) + GetString("IDXExtension")

                ' The file is moved before the descriptor is edited. If the descriptor step then
                ' fails, the Catch gives the file its old name back, which the descriptor holds.
                objFleSystemObject = CreateObject("Scripting.FileSystemObject")
                'Renaming the dll name
                objFleSystemObject.MoveFile(prmsFolderPath & "\Activities\" & prmsDLLFileName, prmsFolderPath & "\Activities\" & lstrNewDLLFileName)

                'Updating the idx with new dll name
                docINT = New XmlDocument
                ' Stops external DTDs and entities from being fetched while loading.
                docINT.XmlResolver = Nothing
                docINT.Load(prmsINTFileName)
                ' Only the first Interactivity element's first child is updated, and the file is
                ' saved only when that child exists. A child without a dllName attribute throws.
                nodeInteractivity = docINT.DocumentElement.SelectSingleNode("//Interactivity")
                If Not nodeInteractivity Is Nothing Then
                    If Not nodeInteractivity.ChildNodes(0) Is Nothing Then
                        nodeInteractivity.ChildNodes(0).Attributes.GetNamedItem("dllName").Value = lstrNewDLLFileName
                        docINT.Save(prmsINTFileName)
                    End If
                End If
            Else
                lstrNewDLLFileName = prmsDLLFileName
            End If
            returnVal = lstrNewDLLFileName
        Catch exc As Exception
            LogException(exc, "Utils.GetIDXWithCompatibleExtension")
            ' docINT is set only once the file has been moved.
            If Not docINT Is Nothing Then
                objFleSystemObject.MoveFile(prmsFolderPath & "\Activities\" & lstrNewDLLFileName, prmsFolderPath & "\Activities\" & prmsDLLFileName)
                returnVal = prmsDLLFileName
            End If
        Finally
            objFleSystemObject = Nothing
            docINT = Nothing
            nodeInteractivity = Nothing
        End Try
        ' A failure before the file was moved leaves this Nothing.
        Return returnVal
    End Function

    '10.3.2 - Handles the old extension idx in idx file and renames it to compatible iext
    Public Shared Function CheckIfEncrypted(ByVal pstrFileName As String) As Boolean
        Dim xdocIndex As XmlDocument

        Try
            xdocIndex = New XmlDocument
            xdocIndex.XmlResolver = Nothing
            xdocIndex.Load(pstrFileName)
            ' Any load failure counts as encrypted, including a missing file or malformed plain
            ' XML.
            CheckIfEncrypted = False
        Catch exc As Exception
            CheckIfEncrypted = True
        Finally
            xdocIndex = Nothing
        End Try
    End Function

    '2.5 -Changed to .NET
    Public Shared Function ParseFileName(ByRef sPath As String) As String
        Dim Delimeter As String
        Dim lintPosn As Integer

        Try
            Delimeter = "\"
            ' InStrRev is 1-based and returns 0 with no backslash, so the whole path comes back.
            ' For "C:\a\b.txt" the position is 5 and Right keeps 5 characters, giving "b.txt".
            lintPosn = InStrRev(sPath, Delimeter)
            ' Substring starting lintPosn till the end of string(-1)
            If lintPosn >= 0 Then
                ParseFileName = Microsoft.VisualBasic.Right(sPath, Len(sPath) - lintPosn)
            Else
                ParseFileName = ""
            End If
        Catch exc As Exception
           LogException(exc, "Utils.ParseFileName")
        Finally
        End Try
    End Function

    ' ReleaseSpecificChanges:
    '10.3.4.3 - Added getter
    Private Shared Function GetResourceManager() As Resources.ResourceManager

        Dim objStringsAssembly As Reflection.Assembly
        Dim strAssemblyPath As String = Nothing
        Dim strResManagerName As String = Nothing

        If (Utils._ResourceManagerObject Is Nothing) Then
            Dim installerBinFolderPath As String = IO.Path.GetDirectoryName(INIManager.ApplicationInstallPath)

            ' GetDirectoryName gives Nothing for a root or Nothing path, so the install path
            ' itself is used instead.
            installerBinFolderPath = IIf(installerBinFolderPath Is Nothing, INIManager.ApplicationInstallPath, installerBinFolderPath)
            strAssemblyPath = installerBinFolderPath + "\REngineStringsManager.dll"
            objStringsAssembly = System.Reflection.Assembly.LoadFrom(strAssemblyPath)

            ' This must match the embedded resource name in that assembly, otherwise lookups throw
            ' and GetString returns an empty string.
            strResManagerName = "REngineStringsManager.PublisherResource"
            Utils._ResourceManagerObject = New Resources.ResourceManager(strResManagerName, objStringsAssembly)
        End If
        Return Utils._ResourceManagerObject
    End Function

    ' ReleaseSpecificChanges:
    '10.3.4.3 - Wrapped in a method
    Public Shared Function LoadXML(ByVal datFilePath As String) As System.Xml.XmlDocument
        Dim xdocLoadXml As System.Xml.XmlDocument
        Dim fusionCryptography As FusionCryptoLayer.FusionCryptography = Nothing
        Dim resultString As String

        Try
            If datFilePath <> "" Then
                xdocLoadXml = New System.Xml.XmlDocument()
                xdocLoadXml.XmlResolver = Nothing
                fusionCryptography = New FusionCryptoLayer.FusionCryptography()

                If IsNothing(fusionCryptography) Then
                    'We bothered as much as we could, it's not our fault if we couldn't process this asset.
                    Return Nothing
                End If

                'Load File(s)
                resultString = fusionCryptography.DecryptIDX(datFilePath)
                ' Parsing happens before re-encrypting, so bad decrypted text throws before the
                ' file is rewritten. On success the file is always written back.
                xdocLoadXml.LoadXml(resultString)
                fusionCryptography.EncryptIDX(xdocLoadXml.OuterXml, datFilePath)
            Else
                ' An empty or Nothing path reaches this throw, and the function then returns
                ' Nothing.
                Throw New Exception("xmlPath can not be null")
            End If
            Return xdocLoadXml
        Catch ex As Exception
            LogException(ex, "Utils.LoadXML")
        Finally
            If Not IsNothing(fusionCryptography) Then
                fusionCryptography = Nothing
            End If
        End Try
    End Function

End Class
'---End Of Class
