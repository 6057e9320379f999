Imports System.Resources
Imports System.IO
Imports System.Reflection
Imports REnginePermitManager.REnginePermitManager
Imports REnginePathManager.REnginePathManager
Imports System.Runtime.InteropServices
Imports FusionExceptionHandler
Imports System.Xml
Imports System.Net
Imports REnginePermitManager
Public NotInheritable Class Utils

#Region "Flag"
    ''' <summary>
    ''' Flag to hold cancel status
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared cancelFlag As Boolean
    ''' <summary>
    ''' Flag to hold save status
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared saveFlag As Boolean

    Public Shared licenseMode As String
    Public Shared serialKey As String
#End Region

#Region "Constants"
    ''' <summary>
    ''' Holds the Name of the class
    ''' </summary>
    ''' <remarks></remarks>
    Private Const CLASSNAME As String = "Utils"

    ''' <summary>
    ''' Integer constant value for Interaction WIDTH that is to be applied on interaction swf
    ''' </summary>
    ''' <remarks></remarks>
    Public Const INTERACTION_WIDTH As Integer = 780
    ''' <summary>
    ''' Integer constant value for Interaction HEIGHT that is to be applied on interaction swf
    ''' </summary>
    ''' <remarks></remarks>
    Public Const INTERACTION_HEIGHT As Integer = 500

#End Region

#Region "Fields"

    Public Shared UpdatedVersion As String
    ''' <summary>
    ''' Holds the application name
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ApplicationName As String
    ''' <summary>
    ''' Holds the version of Raptivity application. Gets the version from the version reader and assigns to this field.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared RaptivityVersion As String

    Public Shared EssentialPackName As String
    ''' <summary>
    ''' Holds the Raptivity application folder
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ApplicationInstallPath As String
    ''' <summary>
    ''' To store the interactivities Folder from ini file
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared InteractivitiesFolder As String
    ''' <summary>
    ''' Holds the path for extensions folder from INI file
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ExtensionsFolder As String
    ''' <summary>
    ''' Base Registry Key
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared RegistryKey As String
    ''' <summary>
    ''' AuthorKey
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared AuthorKey As String
    ''' <summary>
    ''' Holds the computer information file path from Ini file
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared LicenceFilePath As String
    ''' <summary>
    ''' To store pack info file path for linux.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared PackInfoXmlPath As String
    ''' <summary>
    ''' Holds the session file for password protection
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared SessionFilePath As String
    ''' <summary>
    ''' Holds the log file path.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared LogFilePath As String
    ''' <summary>
    ''' Store the version of especial pack
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared eVersion As String

    ''' <summary>
    ''' Store the config file name. This is used in versionreader() for fetching Raptivitry version
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ConfigFileName As String
    ''' <summary>
    ''' Holds the URL path for User registration to the Server.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared UserRegistrationUrlPath As String
    ''' <summary>
    ''' Holds the URL path for User location information.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared UserLocationUrlPath As String
    ''' <summary>
    ''' Holds the message for process/no process status.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared gsStatusMsg As String
    ''' <summary>
    ''' Holds the license object
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared lObjLicense As License
    ''' <summary>
    ''' Holds the license type
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared LicenseType As String
    ''' <summary>
    ''' Holds the Raptivity server IP
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared RaptivityServerIP As String

    ''' <summary>
    ''' flag to check whetherEngine needs to store selected background image in Customization engine.
    ''' </summary>
    Public Shared gbSetBGImage As Boolean
    ''' <summary>
    ''' String variable for holding Title Font color
    ''' </summary>
    Public Shared TitleFontColour As String
    ''' <summary>
    ''' String variable for holding Instruction Font color
    ''' </summary>
    Public Shared InstructionFontColour As String
    ''' <summary>
    ''' String variable for holding Other Font color
    ''' </summary>
    Public Shared OtherFontColour As String
    ''' <summary>
    ''' Instance of REnginePathManager
    ''' </summary>
    Private Shared lObjINIManager As INIFile = GetSingletonINIObject()
    ''' <summary>
    ''' Holds the interaction version. This is used to navigate the interaction to a new publishing page.
    ''' </summary>
    Public Shared InteractionVersion As Double
    ''' <summary>
    ''' Holds the interaction name. It is to be displayed in window title when interaction when publisher is launched.
    ''' </summary>
    Public Shared InteractionName As String

    Public Shared tincanRB As RadioButton
    Public Shared scorm12RB As RadioButton
    Public Shared chkTracking As CheckBox
    Public Shared txtlocation As TextBox
    Public Shared txtSharedobjName As TextBox
    Public Shared lnklbMoodle As LinkLabel
    Public Shared lnkSettings As LinkLabel
    '' bug id: 34614  on 23 Sept 2010
    Public Shared lnkSettingsTemp As LinkLabel
    ''end as on 23 Sept 2010
    Public Shared rbtPlugin1 As RadioButton
    Public Shared rbtPlugin2 As RadioButton
    Public Shared frmPublishInst As frmIntPublisher
#End Region

    Public Shared packName As String = String.Empty

    Public Shared AS3StringSeparator As String = "#@@R@@#"
    Public Shared AS3AppendString As String = "_AS3"
    Public Shared CustomizedWidth As String = "715"
    Public Shared CustomizedHeight As String = "500"
    Public Shared FlashPublishMenu As Boolean = False
    Public Shared HTML5PublishMenu As Boolean = False

#Region "Properties"

    Public Shared Property LicenseObject() As License
        Get
            Return lObjLicense
        End Get
        Set(ByVal value As License)
            lObjLicense = value
        End Set
    End Property

    Public Shared Property INIManager() As INIFile
        Get
            Return lObjINIManager
        End Get
        Set(ByVal value As INIFile)
            ' Replacing the manager changes the paths every helper builds, because they all read
            ' lObjINIManager.
            lObjINIManager = value
        End Set
    End Property

#End Region

#Region "Declarations"
    ''' <summary>
    ''' Global localized exception handler object
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ExceptionLogger As New ExceptionHandler

    Public Shared IsActive As Boolean = True
    Public Shared IsNFR As Boolean = True
    Public Shared IsFullyPaid As Boolean = True

    ''' <summary>
    ''' For some reason Microsoft has changed the path of AllUsers directory in Windows 10.
    ''' So some args and paths are not working. We cannot directly used 'CommonApplicationData' word because in XP it is
    ''' AllUsersApplicationData. Now AllUsersApplicationData is ApplicationData.
    ''' </summary>
    Public Shared AllUsersApplicationDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
    ''' <summary>
    ''' Per-user roaming folder, unlike the shared folder above that the path helpers use.
    ''' </summary>
    Public Shared UserApplicationData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)

#End Region

#Region "Variable Decalration for Raptivity 4.0 Extension"
    Public Shared AS2AppendString As String = "_AS2"
    Public Shared Html5AppendString As String = "_Html5"
    Public Shared GlobalFont As New Dictionary(Of String, Drawing.Font)
    Public Shared gbBGImageName As String = String.Empty
    Public Shared gbConvertInteractivity As Boolean = False
#End Region
#Region "Methods"
    ''' <summary>
    ''' Logs the exception (if any). Message...
    ''' </summary>
    ''' <param name="pObjException">Exeption object describing the exception</param>
    ''' <param name="pstrErrorSource">Method name in which error occured.</param>
    ''' <returns>true/false</returns>
    ''' <remarks></remarks>
    Public Shared Function LogException(ByRef pObjException As Exception, ByVal pstrErrorSource As String) As Boolean
        ' The handler receives only a file name. The function has no Return, so its result is
        ' always False.
        ExceptionLogger.LogException(pObjException, "IB_ErrorLog.txt", pstrErrorSource, "")
    End Function

    Public Shared Function CheckCharacter(ByVal pstr As String) As Integer 'checks invalid charracter
        Try
            ' Checks run in this fixed order and the first character found wins, not the earliest
            ' one. For "a-b+c" this returns 4 (the "+"), not 2. Positions are 1-based, 0 means
            ' none found, and Nothing or "" gives 0.
            If (InStr(pstr, "+") > 0) Then
                Return InStr(pstr, "+")
            End If

            If (InStr(pstr, "(") > 0) Then
                Return InStr(pstr, "(")
            End If

            If (InStr(pstr, ")") > 0) Then
                Return InStr(pstr, ")")
            End If

            If (InStr(pstr, "&") > 0) Then
                Return InStr(pstr, "&")
            End If

            If (InStr(pstr, "$") > 0) Then
                Return InStr(pstr, "$")
            End If
            If (InStr(pstr, "-") > 0) Then
                Return InStr(pstr, "-")
            End If
            If (InStr(pstr, ".") > 0) Then
                Return InStr(pstr, ".")
            End If
            If (InStr(pstr, "A") > 0) Then
                Return InStr(pstr, "A")
            End If
            If (InStr(pstr, "B") > 0) Then
                Return InStr(pstr, "B")
            End If

            Return 0
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".CheckCharacter")
            Return 0
        End Try
    End Function

    Public Shared Function CheckFolderName(ByVal folderName As String) As Boolean 'checks invalid charracter
        Try
            ' Trimmed first, so surrounding spaces are allowed. An empty or all-space name passes.
            ' Nothing throws and gives False.
            folderName = folderName.Trim()
            If (InStr(folderName, "\") > 0) Then
                Return False
            End If
            If (InStr(folderName, "/") > 0) Then
                Return False
            End If
            ' Rejecting "." also rules out "." and ".." and any name with an extension.
            If (InStr(folderName, ".") > 0) Then
                Return False
            End If
            If (InStr(folderName, "<") > 0) Then
                Return False
            End If
            If (InStr(folderName, ">") > 0) Then
                Return False
            End If
            If (InStr(folderName, ":") > 0) Then
                Return False
            End If
            If (InStr(folderName, "*") > 0) Then
                Return False
            End If
            If (InStr(folderName, "?") > 0) Then
                Return False
            End If
            If (InStr(folderName, "|") > 0) Then
                Return False
            End If
            If (InStr(folderName, """") > 0) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            CheckFolderName = False
            LogException(ex, CLASSNAME + ".CheckFolderName")
        End Try
    End Function
    'Modified to fix the issue of TFS #33410
    Public Shared Function LogException1(ByVal pstrErrorSource As String, ByVal pstrErrorDescription As String, Optional ByVal pbRaiseEexception As Boolean = False) As Boolean
        Dim logString As String
        Dim errorLogFilePath As String = Everest.Utils.AllUsersApplicationDataPath + "\" + lObjINIManager.ApplicationName + "\IB_ErrorLog.txt"
        Dim s As IO.StreamWriter

        'Timestamping
        logString = DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " " + DateTime.Now.ToShortTimeString

        ' There is no Try here, so a missing folder or a locked file throws to the caller. The
        ' timestamp is day/month/year without zero padding.
        If File.Exists(errorLogFilePath) Then
            s = File.AppendText(errorLogFilePath)
        Else
            s = File.CreateText(errorLogFilePath)
        End If
        ''write to the log file
        s.WriteLine("Error occured on : " + logString)
        s.WriteLine("Source : " + pstrErrorSource)
        s.WriteLine("Error Description : " + pstrErrorDescription + Microsoft.VisualBasic.ControlChars.NewLine)
        s.Close()
        s = Nothing

    End Function

    Public Shared Function GetFolderPath(ByRef sPath As String) As String
        Try
            Dim pos As Integer
            ' The last separator of either kind: Mono's dialogs and file lists give "/".
            pos = Math.Max(InStrRev(sPath, "\"), InStrRev(sPath, "/"))

            If pos >= 0 Then
                ' Returns the part up to and including the last backslash: "C:\a\b.txt" gives pos
                ' 5, Right is "b.txt" (10 - 5 = 5 chars), Left keeps 5 chars, giving "C:\a\". With
                ' no backslash, pos is 0 and the result is "".
                Return Microsoft.VisualBasic.Left(sPath, Len(sPath) - Len(Microsoft.VisualBasic.Right(sPath, Len(sPath) - pos)))
            Else
                Return ""
            End If

        Catch ex As Exception
            LogException(ex, CLASSNAME + ".GetFolderName")
        End Try
    End Function

    ''' <summary>
    ''' Image.FromFile, read through the file API: on Mono, MONO_IOMAP maps "\" and the letter case
    ''' of a path there but not in GDI+, which then fails (OutOfMemoryException) on a Windows path.
    ''' The image is a copy, so the file is not held open. A missing file throws as FromFile does.
    ''' </summary>
    Public Shared Function LoadImage(ByVal strPath As String) As Image
        Using objStream As New MemoryStream(File.ReadAllBytes(strPath)), objImage As Image = Image.FromStream(objStream)
            Return New Bitmap(objImage)
        End Using
    End Function

    Public Shared Function ParseFileName(ByRef sPath As String) As String
        Try
            Dim pos As Integer
            ' The last separator of either kind: Mono's dialogs and file lists give "/".
            pos = Math.Max(InStrRev(sPath, "\"), InStrRev(sPath, "/"))

            If pos >= 0 Then
                ' "C:\a\b.txt" gives "b.txt". With no backslash, the whole string comes back, and
                ' a trailing backslash gives "".
                Return Microsoft.VisualBasic.Right(sPath, Len(sPath) - pos)
            Else
                Return ""
            End If

        Catch ex As Exception
            LogException(ex, CLASSNAME + ".ParseFileName")
        End Try
    End Function

    ''' <summary>
    ''' Gets string from resource file based on id.
    ''' </summary>
    ''' <param name="pId">id of the string in resource file</param>
    ''' <returns>string against that id</returns>
    Public Shared Function GetString(ByRef pId As String) As String
        Try
            ' A missing id gives Nothing from ResourceManager, not "". "" comes back only when the
            ' lookup throws.
            Return _ResourceManagerObject.GetString(pId)
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".GetString")
            Return ""
        End Try
    End Function

#Region "File"

    Public Shared Function GetName(ByVal sPath As String) As String
        Try
            ' Cuts at the last dot anywhere in the string: "a.b.txt" gives "a.b". A name with no
            ' dot comes back whole: the callers also pass an interactivity's folder, "Untitled1".
            If sPath.LastIndexOf(".") < 0 Then Return sPath
            Return sPath.Substring(0, sPath.LastIndexOf("."))
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".GetName")
        End Try
    End Function

    Public Shared Function GetExtension(ByVal sPath As String) As String
        Try
            ' The result includes the dot, e.g. ".txt", and is empty when there is no extension.
            Return System.IO.Path.GetExtension(sPath)
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".GetExtension")
        End Try
    End Function

#End Region

#Region "String Resource"

    ''' <summary>
    ''' The base name must match the embedded resource's full name, or every GetString lookup fails.
    ''' </summary>
    Private Shared _ResourceManagerObject As New ResourceManager("Everest.rescString", Reflection.Assembly.GetExecutingAssembly)

#End Region


#Region "Configuration"

    ''' <summary>
    ''' Common function to fetch a value from configuration file
    ''' </summary>
    ''' <param name="key"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetConfigString(ByRef key As String) As String
        Try
            ''To add a property to Raptivity config file, just call this
            Return GetRaptivityConfigString(key)
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".GetConfigString")
        End Try

    End Function


    ''' <summary>
    ''' This function is used to fetch the values from the Raptivity App config file
    ''' </summary>
    ''' <param name="key">Key value whose string has to be returned</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetRaptivityConfigString(ByRef key As String) As String
        Try
            ' This reads the copy under common application data, not the config beside the
            ' executable. It reloads on every call.
            Dim sConfigFilePath As String = AllUsersApplicationDataPath + "\" + lObjINIManager.ApplicationName + "\" + lObjINIManager.ApplicationName + ".exe.config"

            Dim strWriteConfig As New XmlDocument()
            strWriteConfig.Load(sConfigFilePath)
            ' The key is spliced into the XPath, so it must not contain an apostrophe. A missing
            ' key makes xNode Nothing, which throws, is logged, and the function returns Nothing.
            Dim xNode As XmlNode = strWriteConfig.SelectSingleNode("configuration/appSettings/add[@key='" + key + "']")
            Return xNode.Attributes("value").Value

        Catch ex As Exception
            LogException(ex, CLASSNAME + ".GetRaptivityConfigString")
        End Try
    End Function
    ''' <summary>
    ''' Writes registry string
    ''' </summary>
    ''' <param name="keyName">Name of Key</param>
    ''' <param name="valueName">Value to be written</param>
    ''' <param name="keySize">Name of key</param>
    ''' <param name="valueSize">value</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SetConfigString(ByVal keyName As String, ByVal valueName As String, ByVal keySize As String, ByVal valueSize As String)
        Dim sConfigFilePath As String
        Dim strWriteConfig As XmlDocument
        Try
            ' The file is written only if either pair differs from what is stored. Each compare
            ' reloads the config file.
            If Not (StrComp(Everest.Utils.GetRaptivityConfigString(keyName), valueName) = 0) _
                Or Not (StrComp(Everest.Utils.GetRaptivityConfigString(keySize), valueSize) = 0) Then
                sConfigFilePath = AllUsersApplicationDataPath + "\" + lObjINIManager.ApplicationName + "\" + lObjINIManager.ApplicationName + ".exe.config"
                strWriteConfig = New XmlDocument()
                strWriteConfig.Load(sConfigFilePath)
                ' Both keys must exist. If the second is missing, the exception comes before Save,
                ' so the first change is lost too.
                Dim xNode As XmlNode = strWriteConfig.SelectSingleNode("configuration/appSettings/add[@key='" + keyName + "']")
                xNode.Attributes("value").Value = valueName
                xNode = strWriteConfig.SelectSingleNode("configuration/appSettings/add[@key='" + keySize + "']")
                xNode.Attributes("value").Value = valueSize
                strWriteConfig.Save(sConfigFilePath)
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".SetConfigString")
        Finally
            strWriteConfig = Nothing
        End Try
    End Function

#End Region

    Public Shared Function GetIDXWithCompatibleExtension(ByVal prmsFolderPath As String, ByVal prmsDLLFileName As String, ByVal prmsINTFileName As String) As String
        Dim fs As Object
        Dim objXmlDocINT As XmlDocument
        Dim objInterativityElem As XmlNode
        Dim sCompatibleIDXName As String
        Try
            sCompatibleIDXName = prmsDLLFileName
            Dim intPeriodLoc As Integer = sCompatibleIDXName.LastIndexOf(".")
            ' Takes exactly three characters after the last dot, so "a.dllx" also counts as "dll".
            ' Fewer than three characters after the dot throws, is logged, and gives Nothing.
            sCompatibleIDXName = sCompatibleIDXName.Substring(intPeriodLoc + 1, 3)
            If StrComp(LCase(sCompatibleIDXName), "dll", CompareMethod.Text) = 0 Then
                sCompatibleIDXName = prmsDLLFileName
                'Find the last location of .
                intPeriodLoc = sCompatibleIDXName.LastIndexOf(".")
                sCompatibleIDXName = sCompatibleIDXName.Substring(0, intPeriodLoc)
                sCompatibleIDXName += Utils.GetString("IDXExtension")
                fs = CreateObject("Scripting.FileSystemObject")
                ' The file is renamed before the INT file is updated. If loading or saving the INT
                ' file then fails, the Catch gives the file its old name back, which the INT file
                ' names, and the function returns that name.
                fs.MoveFile(prmsFolderPath & "\Activities\" & prmsDLLFileName, prmsFolderPath & "\Activities\" & sCompatibleIDXName)
                objXmlDocINT = New XmlDocument
                ' Loading with no resolver means external references in the INT file are not
                ' fetched.
                objXmlDocINT.XmlResolver = Nothing
                objXmlDocINT.Load(prmsINTFileName)

                objInterativityElem = objXmlDocINT.DocumentElement.SelectSingleNode("//Interactivity")
                If Not objInterativityElem Is Nothing Then
                    If Not objInterativityElem.ChildNodes.Item(0) Is Nothing Then
                        ' Only the dllName of the first child of the first Interactivity element
                        ' is rewritten. If either node is missing, the renamed file is still
                        ' returned.
                        objInterativityElem.ChildNodes.Item(0).Attributes("dllName").Value = sCompatibleIDXName
                        objXmlDocINT.Save(prmsINTFileName)
                    End If
                End If

            Else
                sCompatibleIDXName = prmsDLLFileName
            End If

            Return sCompatibleIDXName
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".GetIDXWithCompatibleExtension")
            ' objXmlDocINT is set only once the file has been renamed.
            If Not objXmlDocINT Is Nothing Then
                fs.MoveFile(prmsFolderPath & "\Activities\" & sCompatibleIDXName, prmsFolderPath & "\Activities\" & prmsDLLFileName)
                Return prmsDLLFileName
            End If
        Finally
            fs = Nothing
            objXmlDocINT = Nothing
            objInterativityElem = Nothing
        End Try
    End Function


    Public Shared Function IsHavingINTExtension(ByVal prmFileName As String, Optional ByVal prmExtension As String = "intx") As Boolean
        Try
            'Check the files extension is intx
            If prmFileName.Substring(prmFileName.LastIndexOf(".") + 1, prmExtension.Length).ToLower() = prmExtension.ToLower() Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".IsHavingINTExtension")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' ConvertUTF8ToASCII converts char set from UTF 8 to ASCII.
    ''' </summary>
    ''' <param name="pstrFileName">INT file path</param>
    ''' <returns>path of returned file</returns>
    ''' <remarks>It is useful in case of special character(french etc)</remarks>
    Public Shared Function ConvertUTF8ToASCII(ByVal pstrFileName As String) As String
        Dim objXmlDocTemp, objXmlDoc As Object
        Dim sTempPath As String
        Dim objXmlDocument As XmlDocument
        Try

            ' The output path is fixed, so each call overwrites the previous temp.dat. Callers
            ' must use the file before the next call. Failure returns Nothing.
            sTempPath = Utils.AllUsersApplicationDataPath + "\" + lObjINIManager.ApplicationName + "\temp.dat"
            'File saving "Save As"
            objXmlDocument = New XmlDocument
            objXmlDocument.XmlResolver = Nothing
            objXmlDocument.Load(pstrFileName)
            objXmlDocument.Save(sTempPath)
            Return sTempPath
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".ConvertUTF8ToASCII")
        Finally
            objXmlDocument = Nothing
            objXmlDocTemp = Nothing
            objXmlDoc = Nothing
        End Try
    End Function

    Public Shared Function IsConnectionAvailable() As Boolean
        Dim request As System.Net.WebRequest
        Dim response As System.Net.WebResponse
        Dim filepath As String

        Try
            filepath = Utils.AllUsersApplicationDataPath + "\" + lObjINIManager.ApplicationName + "\" + Utils.GetString("Stopfp_file")
            ' The marker file forces an offline result without touching the network.
            If IO.File.Exists(filepath) Then
                Return False
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".IsConnectionAvailable")
        End Try
        ' Built outside any Try, so a missing or malformed resource string throws to the caller.
        Dim Webadd As Uri = New Uri(Utils.GetString("UpdateAd_XML"))
        Try
            request = WebRequest.Create(Webadd)
            ' Any response counts as online. Error statuses and timeouts throw and give False.
            ' Closing the response releases the connection.
            response = request.GetResponse
            response.Close()
            request = Nothing
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".IsConnectionAvailable")
            Return False
        End Try

    End Function

    Public Shared Function IsPackActivated(ByRef prmsPackName As String, ByRef prmbInValidExtendedDays As Boolean) As Boolean
        Try
            ' A Nothing license object throws, is logged, and gives False.
            Return Utils.LicenseObject.isPackActivated(prmsPackName, False)
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".IsPackActivated")
        Finally
        End Try
    End Function

    Public Shared Function DeleteReadOnlyFiles(ByVal prmsDirName As String)
        Try
            ' Attributes are cleared first because a recursive delete fails on read-only entries.
            ChangeFileAttribsInDir(prmsDirName)
            ChangeDirAttribs(prmsDirName)
            Directory.Delete(prmsDirName, True)
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".DeleteReadOnlyFiles")
        End Try
    End Function

    Private Shared Sub ChangeDirAttribs(ByVal prmsDirPath As String)
        Try
            Dim dInfo As New DirectoryInfo(prmsDirPath)
            Dim dInfoArr As DirectoryInfo() = dInfo.GetDirectories()

            Dim di As DirectoryInfo
            ' Depth-first. A failure in one subfolder is caught at that level and skips its
            ' remaining siblings.
            For Each di In dInfoArr
                IO.File.SetAttributes(di.FullName, IO.FileAttributes.Normal)
                ''Change the attribute of the files too
                ChangeFileAttribsInDir(di.FullName)
                ChangeDirAttribs(di.FullName)
            Next
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".ChangeDirAttribs")
        End Try
    End Sub

    Private Shared Sub ChangeFileAttribsInDir(ByVal prmsDirName As String)
        Try
            Dim dirInfo As New DirectoryInfo(prmsDirName)
            Dim files() As FileInfo = dirInfo.GetFiles()

            Dim f As FileInfo
            For Each f In files
                IO.File.SetAttributes(f.FullName, IO.FileAttributes.Normal)
            Next
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".ChangeFileAttribsInDir")
        End Try
    End Sub

    Public Shared Function SetRaptivityVersion() As Boolean
    End Function

    ''' <summary>
    ''' This function initiliases all the paths from REpathmanager. It is called from in SplashScreen
    ''' </summary>
    ''' <param name="prmLicenseObject">The License object</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function InitialiseAllPaths(ByRef prmLicenseObject As License) As Boolean
        Dim filePath As String = ""

        Try
            ' Must run before the path fields, ApplicationName or any helper that builds paths
            ' from the INI manager are used. The settings file is resources.xml next to the
            ' executable.
            lObjINIManager = GetSingletonINIObject()
            filePath = System.Windows.Forms.Application.StartupPath
            lObjINIManager.INIPath = filePath + "\" + "resources.xml"

            ' If parsing fails, every field and the license object keep their previous values. The
            ' function returns False in every case.
            If lObjINIManager.parseINIFile() Then
                ApplicationName = lObjINIManager.ApplicationName
                RaptivityVersion = lObjINIManager.Version
                EssentialPackName = lObjINIManager.EssentialPackName
                ApplicationInstallPath = lObjINIManager.ApplicationInstallPath
                InteractivitiesFolder = lObjINIManager.InteractivitesFolder
                ExtensionsFolder = lObjINIManager.ExtensionsFolder

                'Assign the registry key values
                RegistryKey = lObjINIManager.RegistryKey
                AuthorKey = lObjINIManager.AuthorKeyPath

                LicenceFilePath = lObjINIManager.LicenseFilePath

                ' Store user info when register page calls
                UserRegistrationUrlPath = lObjINIManager.UserRegistrationUrl
                UserLocationUrlPath = lObjINIManager.UserInfoLocationonUrl

                PackInfoXmlPath = lObjINIManager.PackInfoXmlPath
                SessionFilePath = lObjINIManager.System32FilePath

                ' Store log file path.
                LogFilePath = lObjINIManager.LogFilePath
                UpdatedVersion = lObjINIManager.UpdatedVersion
                ConfigFileName = lObjINIManager.ConfigFileName
                eVersion = lObjINIManager.eVersion

                ' The license object gets the same paths, so it must be the instance used later
                ' through LicenseObject.
                prmLicenseObject.LicenseFilePath = LicenceFilePath
                prmLicenseObject.LogFilePath = LogFilePath
                prmLicenseObject.System32FilePath = SessionFilePath
                prmLicenseObject.ApplicationInstalledPath = ApplicationInstallPath

                prmLicenseObject.INIManager = lObjINIManager
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".InitialiseAllPaths")
        End Try
    End Function

    ''' <summary>
    ''' This method gets the corporate name from assemblyinfo for using it in window 
    ''' title of publisher.
    ''' </summary>
    ''' <returns>
    ''' returns corporate name for license standard/professional/corporate
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function GetCorporateInfo() As Boolean

        Dim nodeLicenseTypeList As XmlNode
        Dim xmlAssemblyInfo As New XmlDocument
        Try
            ' This uses a fixed folder name, not ApplicationName as the other paths do.
            Dim xmlPath As String = AllUsersApplicationDataPath + "\Raptivity\AssemblyInfo.xml"
            xmlAssemblyInfo.Load(xmlPath)
            If Not xmlAssemblyInfo Is Nothing Then
                nodeLicenseTypeList = xmlAssemblyInfo.DocumentElement.SelectSingleNode("//AssemblyInfo")
                ' Only the first child of AssemblyInfo is read. A missing attribute leaves the
                ' previous value, while any failure clears both to "".
                If Not IsNothing(nodeLicenseTypeList.FirstChild.Attributes("Type")) Then
                    LicenseType = nodeLicenseTypeList.FirstChild.Attributes("Type").Value
                End If
                If Not IsNothing(nodeLicenseTypeList.FirstChild.Attributes("RaptivityServerIP")) Then
                    RaptivityServerIP = nodeLicenseTypeList.FirstChild.Attributes("RaptivityServerIP").Value
                End If
            End If
        Catch ex As Exception
            Utils.LogException(ex, "Utils.GetCorporateInfo")
            LicenseType = ""
            RaptivityServerIP = ""
        Finally
            xmlAssemblyInfo = Nothing
        End Try
    End Function

    ''' <summary>
    ''' This methods get the updated versions list from config/Update.xml
    ''' </summary>
    ''' <returns>True if getting version list sucessfully, otherwise, false</returns>
    ''' <remarks></remarks>
    Public Shared Function SetUpdateVersions() As Boolean
        Dim xmlpackinfo As New XmlDocument
        Try
            Dim nPack As XmlNode
            Dim applicationPath As String = GetRaptivityApplicationPath()
            Dim packInfoPath As String = applicationPath + "\PackInfoXml.xml"
            ' With no pack info file, UpdatedVersion is left as it was.
            If Not IO.File.Exists(packInfoPath) Then
                Exit Function
            End If
            packInfoPath = applicationPath + "\PackInfoXml.xml"
            xmlpackinfo.Load(packInfoPath)
            Dim xNodeList As XmlNodeList
            xNodeList = xmlpackinfo.DocumentElement.SelectNodes("//Pack")
            Dim iCnt As Integer = xNodeList.Count
            For iCnt = 0 To xNodeList.Count - 1
                nPack = xNodeList.Item(iCnt)
                If Not IsNothing(nPack.Attributes("UpdatedVersion")) Then
                    If UpdatedVersion Is Nothing Then
                        UpdatedVersion = nPack.Attributes("UpdatedVersion").Value
                    Else
                        ' Values accumulate onto whatever UpdatedVersion already holds, including
                        ' the value InitialiseAllPaths loaded. With "a" held and packs "1" and
                        ' "2", the result is "a;1;2". Calling again appends the same values again.
                        UpdatedVersion += ";" + nPack.Attributes("UpdatedVersion").Value
                    End If
                End If
            Next
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".SetUpdateVersions")
            Exit Function
        Finally
            xmlpackinfo = Nothing
        End Try

    End Function

    Public Shared Function GetRaptivityApplicationPath() As String
        Try
            Return lObjINIManager.ApplicationInstallPath
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".GetRaptivityApplicationPath")
        Finally
        End Try

    End Function
    ''How to get Singleton License object instance.
    Public Shared Function GetSingletonLicenseObject() As License

        ' Lazily fetched once. The LicenseObject setter can replace the cached instance
        ' afterwards.
        If lObjLicense Is Nothing Then
            lObjLicense = License.getInstance()
        End If
        Return lObjLicense
    End Function
    'How to get singleton INI object instance.
    Public Shared Function GetSingletonINIObject() As INIFile

        ' Also called from the lObjINIManager field initializer, so the instance exists before
        ' InitialiseAllPaths runs.
        If lObjINIManager Is Nothing Then
            lObjINIManager = New INIFile
        End If
        Return lObjINIManager
    End Function

    Public Shared Function DeleteAllSubFolders(ByVal StartPath As String)
        '' Start with the top directory. 
        '' Next, get all directories under the top directory. 
        '' If there are no directories, then get all the files in the directory
        Try
            Dim d As DirectoryInfo = New DirectoryInfo(StartPath)
            Dim subDirs As DirectoryInfo() = d.GetDirectories()
            Dim TheFiles As FileInfo() = d.GetFiles()

            Dim subDir As DirectoryInfo
            ' Deletion is post-order: subfolders first, then files, then the folder itself, so
            ' StartPath is removed too.
            For Each subDir In subDirs
                DeleteAllSubFolders(subDir.FullName)
            Next

            Dim TheFile As FileInfo
            For Each TheFile In TheFiles
                TheFile.Delete()
            Next

            d.Delete()
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".DeleteAllSubFolders")
        End Try

    End Function

    Public Shared Function GetGlobalSettingsFromFile(ByRef prmdGlobalSettings As Dictionary(Of String, String), ByRef prmsConfigFilePath As String)
        Dim key As String = String.Empty
        Dim sFontName As String
        Dim sFontSize As String
        Dim sIsFontApplied As String
        Dim sFontColor As String
        Dim sIsColorApplied As String
        Dim finalString As String
        Dim finalCombo As String = String.Empty
        Dim isApplied As String = String.Empty

#Region "Load from config file using language"
        Try
            ' The dictionary is cleared before loading. A failure part-way leaves it partly
            ' filled.
            prmdGlobalSettings.Clear()
            Dim strReadConfig As New XmlDocument
            Dim xNode As XmlNode
            Dim xNodeList As XmlNodeList
            strReadConfig.Load(prmsConfigFilePath)
            xNodeList = strReadConfig.SelectNodes("configuration/GlobalFontSettings/add")
            For Each xNode In xNodeList
                key = xNode.Attributes("key").Value
                sFontName = xNode.Attributes("FontName").Value
                sFontSize = xNode.Attributes("FontSize").Value
                sIsFontApplied = xNode.Attributes("isFontApplied").Value
                sFontColor = xNode.Attributes("FontColor").Value
                sIsColorApplied = xNode.Attributes("isColorApplied").Value

                ' Each value is packed as
                ' "FontName,FontSize,isFontApplied,FontColor,isColorApplied", e.g.
                ' "Arial,12,true,#000000,false".
                finalCombo = sFontName + "," + sFontSize + "," + sIsFontApplied + "," + sFontColor + "," + sIsColorApplied

                ' A duplicate key throws on Add, which stops the load for all later entries.
                prmdGlobalSettings.Add(key, finalCombo)
            Next

            xNodeList = strReadConfig.SelectNodes("configuration/GlobalImageSettings/add")
            For Each xNode In xNodeList
                key = xNode.Attributes("ImageName").Value
                isApplied = xNode.Attributes("isImageApplied").Value
                ' Each image entry overwrites the flag, so only the last entry decides
                ' gbSetBGImage. A value that is not a boolean string throws.
                gbSetBGImage = CBool(isApplied)
            Next
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".GetGlobalSettingsFromFile")
        End Try
#End Region
    End Function

    Public Shared Function SetGlobalSettingsToFile(ByVal keyName As String, ByVal valueName As String, ByVal valueSize As String, ByRef prmsConfigFilePath As String, ByRef type As String, Optional ByVal prmsIsFontApplied As String = "", Optional ByVal prmsFontColor As String = "", Optional ByVal prmsIsColorApplied As String = "")
        Dim strWriteConfig As XmlDocument
        Try
            strWriteConfig = New XmlDocument
            strWriteConfig.Load(prmsConfigFilePath)

            ' The type match is case-sensitive. Any value other than "font" or "image" saves the
            ' file unchanged.
            If type.Equals("font") Then
                ' keyName goes into the XPath unquoted, so it must not contain an apostrophe. A
                ' missing node throws on the next access and nothing is saved.
                Dim xNode As XmlNode = strWriteConfig.SelectSingleNode("configuration/GlobalFontSettings/add[@key='" + keyName + "']")
                ' Name and size are written only when the applied flag is "true" in any case.
                ' Otherwise the stored font is kept and only the flag changes. Colour at 916
                ' follows the same rule.
                If prmsIsFontApplied.ToLower.Equals("true") Then
                    xNode.Attributes("FontName").Value = valueName
                    xNode.Attributes("FontSize").Value = valueSize
                End If
                xNode.Attributes("isFontApplied").Value = prmsIsFontApplied
                If prmsIsColorApplied.ToLower.Equals("true") Then
                    xNode.Attributes("FontColor").Value = prmsFontColor
                End If
                xNode.Attributes("isColorApplied").Value = prmsIsColorApplied
            ElseIf type.Equals("image") Then
                Dim xNode As XmlNode = strWriteConfig.SelectSingleNode("configuration/GlobalImageSettings/add[@key='" + keyName + "']")
                xNode.Attributes("ImageName").Value = valueName
                xNode.Attributes("isImageApplied").Value = valueSize
                ' CBool runs before Save, so a flag that is not a boolean string throws and none
                ' of the changes reach the file.
                gbSetBGImage = CBool(valueSize)
            End If

            strWriteConfig.Save(prmsConfigFilePath)
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".SetGlobalSettingsToFile")
        Finally
            strWriteConfig = Nothing
        End Try
    End Function

    Public Shared Property IsXMLImportExportEnabled As Boolean


    Public Shared Function LoadXML(ByVal datFilePath As String) As XmlDocument
        Dim fCryptoLayer As FusionCryptoLayer.FusionCryptography
        Try
            Dim xmlDoc As XmlDocument
            Dim strContent As String
            If Not datFilePath = "" Then
                xmlDoc = New XmlDocument
                fCryptoLayer = New FusionCryptoLayer.FusionCryptography
                If IsNothing(fCryptoLayer) Then Exit Function
                strContent = fCryptoLayer.DecryptIDX(datFilePath)
                xmlDoc.LoadXml(strContent)
                ' Decrypting and parsing succeed first, then the content is encrypted back to the
                ' same path, so the file is rewritten on every successful load. If parsing fails,
                ' the file is left untouched and Nothing is returned.
                fCryptoLayer.EncryptIDX(xmlDoc.OuterXml, datFilePath)
            Else
                Throw New Exception("xmlPath can not be null")
            End If
            Return xmlDoc
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".LoadXML")
        Finally
            If Not IsNothing(fCryptoLayer) Then
                fCryptoLayer = Nothing
            End If
        End Try
    End Function

    Public Shared Function LoadLicenseXML(ByVal datFilePath As String) As XmlDocument
        Dim fCryptoLayer As FusionCryptoLayer.FusionCryptography
        Try
            Dim xmlDoc As XmlDocument
            Dim strContent As String
            If Not datFilePath = "" Then
                xmlDoc = New XmlDocument
                fCryptoLayer = New FusionCryptoLayer.FusionCryptography
                If IsNothing(fCryptoLayer) Then Exit Function
                strContent = fCryptoLayer.DecryptLicense(datFilePath)
                xmlDoc.LoadXml(strContent)
                ' The file is re-encrypted after parsing, as in LoadXML, but with the license
                ' routines, so the two loaders must not be swapped for the same file.
                fCryptoLayer.EncryptLicense(xmlDoc.OuterXml, datFilePath)
            Else
                Throw New Exception("xmlPath can not be null")
            End If
            Return xmlDoc
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".LoadXML")
        Finally
            If Not IsNothing(fCryptoLayer) Then
                fCryptoLayer = Nothing
            End If
        End Try
    End Function


    Public Shared Function CheckIfPackInstalled(ByVal _packName As String) As Boolean

        Dim ifExists As Boolean = False
        Try
            If _packName.ToLower.Equals("it pack") Then
                Return True
            End If

            ' The pack name compare is case-sensitive, while the "it pack" shortcut above ignores
            ' case and needs no license. If LicenseObject is Nothing, the result is a logged
            ' False.
            For Each objPack As Pack In LicenseObject.PackList
                If objPack.PackName.Equals(_packName) Then
                    ifExists = True
                    Exit For
                End If
            Next

        Catch ex As Exception
            LogException(ex, ":CheckIfPackInstalled()")
        End Try
        Return ifExists
    End Function


    Public Shared lobjServerRequestManager As ServerRequestManager = Nothing

    ''' <summary>
    ''' used wherever the ServerRequestManager instance is required.
    ''' </summary>
    Public Shared Property ServerRequestManager() As ServerRequestManager
        Get
            Return lobjServerRequestManager
        End Get
        Set(ByVal value As ServerRequestManager)
            lobjServerRequestManager = value
        End Set
    End Property

    ''' <summary>
    ''' Singleton instance of ServerRequestManager object.
    ''' </summary>
    ''' <returns>returns te singleton instance of ServerRequestManager object</returns>
    ''' <remarks></remarks>
    Public Shared Function GetSingletonServerObject() As ServerRequestManager
        ' Created on first use. The property setter can replace it.
        If lobjServerRequestManager Is Nothing Then
            lobjServerRequestManager = New ServerRequestManager
        End If
        Return lobjServerRequestManager
    End Function

#End Region


    Public Shared Function CreateBackup(ByRef prmsInteractivityPath As String)
        Dim BackupCopyFolder As String = String.Empty
        Dim folderStringValue As String = String.Empty

        Try
            folderStringValue = GetString("BackUpFolder")
            ' Two GetDirectoryName calls climb two levels, so the backup covers the folder above
            ' the file's own folder.
            BackupCopyFolder = System.IO.Path.GetDirectoryName(System.IO.Path.GetDirectoryName(prmsInteractivityPath))
            ' Copying to a sibling first and then moving the copy inside avoids copying a folder
            ' into itself. For "D:\P\Int1\Sub\file.intx" the copy goes to "D:\P\<BackUpFolder>"
            ' and then moves to "D:\P\Int1\<BackUpFolder>". The move throws if that destination
            ' already exists.
            Microsoft.VisualBasic.FileIO.FileSystem.CopyDirectory(BackupCopyFolder, System.IO.Path.GetDirectoryName(BackupCopyFolder) + "\" + folderStringValue)
            System.IO.Directory.Move(System.IO.Path.GetDirectoryName(BackupCopyFolder) + "\" + folderStringValue, BackupCopyFolder + "\" + folderStringValue)
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".LoadXML")
        End Try
    End Function

    Public Shared Sub SetFlashVariableForAS3(ByVal inputString As String, ByRef swfObject As AxShockwaveFlashObjects.AxShockwaveFlash)
        Try
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".SetVariableForAS3")
        End Try
    End Sub

    Public Shared Sub MoveNewUpdateAssets()
        Dim dInfo As DirectoryInfo
        Dim fInfo As FileInfo
        Dim filesList As FileInfo()
        ' Uses the ApplicationName field, so InitialiseAllPaths must have run first.
        Dim NewUpdatesFolderPath As String = AllUsersApplicationDataPath + "\" + ApplicationName + "\" + "NewUpdates\"
        Dim ServerAssetsPath As String = "\ServerAssets\"
        Try
            'Previously the user form id (module level) used to get the data from request manager in order to avoid altering the whole code in WriteG7manifests() (in RPManifestCreator.dll ) all the ID were hard coded in this method in request manager.
            ' Now we moving all files in ServerAssets again under the NewUpdates folder to reduce the dependency of multiple path holderes from the user.
            dInfo = New DirectoryInfo(NewUpdatesFolderPath + ServerAssetsPath)
            filesList = dInfo.GetFiles()
            ' Files from ServerAssets are flattened into NewUpdates, overwriting same-named files,
            ' and each source is deleted only after its copy. Subfolders are not moved. A failure
            ' leaves the remaining files in place.
            For Each fInfo In filesList
                fInfo.CopyTo(NewUpdatesFolderPath + fInfo.Name, True)
                fInfo.Delete()
            Next
        Catch ex As Exception
            LogException(ex, ":MoveNewUpdateAsset()")
        End Try
    End Sub

End Class
