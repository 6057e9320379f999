Imports System.Text
Imports System.Security.Cryptography
Imports System.IO
Imports System.Xml
Imports Microsoft.Win32

'***************************************************************************************
'Class Name		: Utils
'Purpose		: This class is to define some utility functions
'***************************************************************************************
Public Class Utils
    ''' <summary>
    ''' Prefix for the source text that each Catch block in this class passes to LogException,
    ''' followed by the method name.
    ''' </summary>
    Const CLASSNAME As String = "Utils"

    '******************Declaring the variables******************************************

    Public Enc As Encrypt
    Public lreturn As Boolean
    Dim _Utils As Utils
    Public createReg As Microsoft.Win32.RegistryKey
    Public lsRegPath As String
    Public openReg As Microsoft.Win32.RegistryKey
    Public getReg As Microsoft.Win32.RegistryKey
    Public decRegkey, binaryData As String
    Public val As Validate
    ''' <summary>
    ''' Resources are looked up in the executing assembly under the base name
    ''' "SuiteActivation.rescString". The manager is shared, so every GetString call reuses the one
    ''' instance created when the class is first used.
    ''' </summary>
    Private Shared _ResourceManagerObject As New Resources.ResourceManager("SuiteActivation.rescString", System.Reflection.Assembly.GetExecutingAssembly)


    '******************Shared Variables*************************************************

    Public Shared AllUsersApplicationDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)

    '******************Server addresses, handed in from the settings by the licence manager*****

    Public Shared OnlineActivationUrl As String
    Public Shared OfflineActivationUrl As String
    Public Shared OfflineDeactivationUrl As String
    Public Shared LicenseServerPort As String

    ''' <summary>
    ''' Each Utils instance builds its own Encrypt and Validate objects, so the key fields that
    ''' Validate fills are not shared between Utils instances.
    ''' </summary>
    Sub New()

        Enc = New Encrypt
        val = New Validate

    End Sub

    '***************************************************************************************
    'Function Name		: DecialtoBinary
    'Purpose			: This function convert a given integer to its binary counterpart
    '***************************************************************************************
    Public Shared Function DecialtoBinary(ByVal lldecimal As Long) As String
        Dim lsBinaryInfo As String
        Dim ltemp As Integer

        lsBinaryInfo = ""
        Dim ltempValue As Long = lldecimal
        Try
            ' Builds the bits least significant first by repeated halving. For odd values the
            ' leftover half is subtracted so the division stays whole. For 6: remainder 0 gives
            ' "0" and 3, remainder 1 gives "01" and 1, remainder 1 gives "011" and 0. The string
            ' therefore reads backwards from the usual "110". An input of zero skips the loop and
            ' leaves an empty string.
            While Not ltempValue = 0
                lsBinaryInfo = lsBinaryInfo & ltempValue Mod 2
                If ltempValue Mod 2 Then
                    ltempValue = (ltempValue / 2 - 0.5)
                Else
                    ltempValue = ltempValue / 2
                End If

            End While

            ' Pads on the right, which is the high-order end in this ordering, up to 24
            ' characters. "011" becomes "011" followed by 21 zeros and still means 6. A string
            ' that already has 24 or more characters is left as it is, because the loop then does
            ' not run.
            For ltemp = Len(lsBinaryInfo) To 23  ' configure the Request code string of length to 24 characters
                lsBinaryInfo = lsBinaryInfo & "0"
            Next

            Return lsBinaryInfo
        Catch ex As Exception
            ' On an exception the error is logged and the function falls through, returning
            ' Nothing.
            Utils.LogException(CLASSNAME & ".DecialtoBinary, " & ex.Source, ex.Message)
        End Try

    End Function

    '***************************************************************************************
    'Function Name		: BinarytoDecimal
    'Purpose			: This function convert a given Binary counterpart  to its integer
    '***************************************************************************************
    Public Shared Function BinarytoDecimal(ByVal lsBinaryInfo As String) As Long
        ' The multiplier doubles for each character, so the first character has weight 1. This
        ' matches the least-significant-first order that DecialtoBinary produces.
        Dim lMultiplier As Long = 1
        Dim ltemp As Integer
        Dim lsum As Long

        Try
            For ltemp = 1 To Len(lsBinaryInfo)
                ' Any nonzero digit counts as a set bit. Tracing "011": weights 1, 2 and 4 give 0
                ' + 2 + 4 = 6, and trailing padding zeros add nothing. A non-digit makes CInt
                ' throw, and more than 63 characters overflows the Long multiplier. Both cases are
                ' logged and return 0.
                If (CInt(Mid(lsBinaryInfo, ltemp, 1)) <> 0) Then
                    lsum = lsum + lMultiplier
                End If
                lMultiplier = lMultiplier * 2
            Next
            Return lsum
        Catch ex As Exception
            Utils.LogException(CLASSNAME & ".BinarytoDecimal, " & ex.Source, ex.Message)
        End Try

    End Function

    '***************************************************************************************
    'Function Name		: RandomString
    'Purpose			: This function generate a string of random values
    '***************************************************************************************
    Public Shared Function RandomString(ByVal size As Integer, ByVal lowerCase As Boolean) As String
        Dim builder As New System.Text.StringBuilder()
        Dim ch As Char
        Dim ltemp As Integer
        Dim random As New Random

        Try
            For ltemp = 0 To size - 1
                ' 10 * NextDouble() lies in [0, 10). Assigning its string form to a Char keeps
                ' only the first character, so 7.31… gives "7" and each position is a digit from 0
                ' to 9.
                ch = CStr(10 * random.NextDouble())
                builder.Append(ch)
            Next
            If lowerCase Then
                Return builder.ToString().ToLower()
            End If
            Return builder.ToString()
        Catch ex As Exception
            Utils.LogException(CLASSNAME & ".RandomString, " & ex.Source, ex.Message)
        End Try

    End Function

    '***************************************************************************************
    'Function Name		: StringFiller
    'Purpose			: This function filler's given given string up to given size
    '***************************************************************************************
    Public Shared Function StringFiller(ByVal prmString As String, ByVal prmiLength As Integer, Optional ByVal prmbLeftJustfied As Boolean = False) As String

        Dim iCounter As Integer
        Dim sFillerString As String
        Dim iLentoFill As Integer
        Try

            ' Pads with "?" to exactly prmiLength. A longer string is returned unchanged, not
            ' truncated. For example, "AB" with length 5 gives "AB???", or "???AB" when
            ' prmbLeftJustfied is True. Validate later turns "?" in pack keys back into "0". A
            ' Nothing string throws on .Length, which is logged and returns Nothing.
            If prmString.Length <= prmiLength Then
                sFillerString = ""
                iLentoFill = prmiLength - prmString.Length
                For iCounter = 0 To iLentoFill - 1
                    sFillerString = sFillerString & "?"
                Next

                If prmbLeftJustfied = False Then
                    prmString = prmString & sFillerString
                Else
                    prmString = sFillerString & prmString
                End If

            End If
            Return prmString
        Catch ex As Exception
            Utils.LogException(CLASSNAME & ".StringFiller, " & ex.Source, ex.Message)
        End Try

    End Function
    '***************************************************************************************
    'Function Name		: XmlReaderForPacks   to read & create an array of packs contained in the Xml file.
    'Purpose			: This function reads Xml file and return packs present in an array 
    '***************************************************************************************
    Function XmlReaderForPacks() As String()
        Try
            Dim iCounter As Integer
            Dim aServerAddress As String()
            Dim XmlDoc As XmlDocument
            Dim XmlNode As XmlNode
            Dim XmlNodeList As XmlNodeList
            XmlDoc = New XmlDocument
            ' The packs file is read from the folder GetBelrivoPath returns. That is the registry
            ' path when one is set, otherwise the executable's startup folder.
            XmlDoc.Load(Utils.GetBelrivoPath() + "/PackInfoXml.xml")
            XmlNodeList = XmlDoc.DocumentElement.SelectNodes("//PackInfo")
            ' Each child element of this first PackInfo node contributes its "name" attribute, in
            ' document order, to the array. The array is sized to the child count, so indexes
            ' match child positions.
            XmlNode = XmlNodeList.Item(0) 'only the first PackInfo node is read
            ReDim aServerAddress(XmlNode.ChildNodes.Count - 1)
            If Not XmlNodeList Is Nothing Then
                For iCounter = 0 To XmlNode.ChildNodes.Count - 1

                    aServerAddress(iCounter) = XmlNode.ChildNodes.Item(iCounter).Attributes("name").Value
                Next
            End If


            Return aServerAddress
        Catch ex As Exception
            ' Any failure, such as a missing file, no PackInfo element, or a child without a
            ' "name" attribute, is logged and the function returns Nothing.
            Utils.LogException(CLASSNAME & ".XmlReaderForPacks, " & ex.Source, ex.Message)
        End Try
    End Function
    '***************************************************************************************
    'Function Name		: GetString
    'Purpose			: This function read string from resouces
    '***************************************************************************************
    Public Shared Function GetString(ByRef pId As String) As String
        Try
            Dim str As String
            ' ResourceManager returns Nothing for an unknown id. Only an exception makes this
            ' function return String.Empty.
            str = _ResourceManagerObject.GetString(pId)
            Return str
        Catch ex As Exception
            LogException(Utils.CLASSNAME & ".GetString, " & ex.Source, ex.Message)
            Return (String.Empty)
        End Try
    End Function

'***************************************************************************************
'Function Name		: DeleteFile
'Purpose			: This function delete a text file
'***************************************************************************************
Public Shared Function DeleteFile(ByVal PackName As String) As String

    ' CreateFile and DeleteFile both work on <PackName>.txt in the fixed C:\temp folder, so for
    ' the same pack name they address the same file.
    Dim msPath As String = "C:\temp"

    Try

        ' If the folder or the file is absent, nothing is done. The normal path returns Nothing,
        ' and only an exception returns String.Empty.
        If System.IO.Directory.Exists(msPath) Then

            If File.Exists(msPath + "\" + PackName + ".txt") Then
                File.Delete(msPath + "\" + PackName + ".txt")
            End If

            End If

    Catch ex As Exception
        LogException(Utils.CLASSNAME & ".DeleteFile, " & ex.Source, ex.Message)
        Return (String.Empty)
    End Try

End Function

'***************************************************************************************
'Function Name		: CreateFile
'Purpose			: This function creates a text file
'***************************************************************************************
Public Shared Function CreateFile(ByVal PackName As String) As String

    Dim msPath As String = "C:\temp"

    Try

        If System.IO.Directory.Exists(msPath) Then

        Else
            System.IO.Directory.CreateDirectory(msPath)
        End If

        ' An existing file is left untouched and returns Nothing. A newly created file also
        ' returns Nothing, because the function ends without a Return. Only a failure returns
        ' String.Empty.
        If File.Exists(msPath + "\" + PackName + ".txt") Then
            Return Nothing
        Else
                ' Close releases the handle that File.Create opens, so the empty file can be
                ' deleted or reopened right away.
                File.Create(msPath + "\" + PackName + ".txt").Close()
            End If


    Catch ex As Exception
        LogException(Utils.CLASSNAME & ".CreateFile, " & ex.Source, ex.Message)
        Return (String.Empty)
    End Try
End Function

'***************************************************************************************
'Function Name		: LogException
'Purpose			: This function logs a error message in log file
'***************************************************************************************
Shared Function LogException(ByVal pstrErrorSource As String, ByVal pstrErrorDescription As String, Optional ByVal pbRaiseEexception As Boolean = False) As Boolean
    Dim swLogFile As StreamWriter
    Dim sErrorTime As String

    ' The log is a single fixed file under the all-users application data folder, so every user
    ' and process writes to the same file.
    Dim sErrorFile As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Raptivity\License_ErrorLog.txt"

    'Get the error time

    sErrorTime = CInt(DateTime.Now.Day()).ToString & "/" & CInt(DateTime.Now.Month()).ToString _
        & "/" & CInt(DateTime.Now.Year()).ToString & " " & DateTime.Now.ToShortTimeString()

    'Create and open the log file. 
    Directory.CreateDirectory(Path.GetDirectoryName(sErrorFile))
    ' The CreateDirectory call above does nothing when the folder already exists, so the first
    ' entry creates the file and later entries are appended.
    If System.IO.File.Exists(sErrorFile) Then
        swLogFile = File.AppendText(sErrorFile)
    Else
        swLogFile = File.CreateText(sErrorFile)
    End If
    'Log the error
    swLogFile.WriteLine("Error occured on : " & sErrorTime)
    swLogFile.WriteLine("Source : " & pstrErrorSource)
    ' Each entry is three lines plus a blank line. The time is written as day/month/year followed
    ' by the short time, e.g. "5/3/2021 14:07" style.
    swLogFile.WriteLine("Error Description : " & pstrErrorDescription & vbNewLine)

    'Close the file handle
    swLogFile.Close()
    swLogFile = Nothing

End Function

'***************************************************************************************
'Function Name		: GetBelrivoPath
'Purpose			: This function is for get the Raptivity Application Path
'***************************************************************************************
Public Shared Function GetBelrivoPath() As String
    Try
        Dim lbReturn As Boolean = True
        Dim strDefAppPath As String

        ' The key is opened read-only under HKEY_LOCAL_MACHINE. A missing key returns Nothing, and
        ' the value lookup is then skipped.
        Dim regKeyApp As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\DALDANIA KNOWLEDGE PRODUCTS\RAPTIVITY", False)
        '-------------Setting Default Directory-------------------
        If Not IsNothing(regKeyApp) Then
            'Application Path
            strDefAppPath = regKeyApp.GetValue("ApplicationPath")
            regKeyApp.Close()
        End If
        '---------------------------------------------------------
        If Not strDefAppPath Is Nothing And Not strDefAppPath = "" Then
            ' In VB, Nothing compares equal to "", so a missing value and an empty value both fall
            ' back to the startup folder. Because And does not short-circuit, both tests run, but
            ' neither throws on Nothing.
            Return strDefAppPath
        Else
            ' Application.StartupPath is the folder of the running executable.
            Return Application.StartupPath
        End If
    Catch ex As Exception
        ' A registry access failure is logged and the function returns Nothing.
        Utils.LogException(CLASSNAME & ".GetBelrivoPath, " & ex.Source, ex.Message)
    End Try
End Function
'***************************************************************************************
'Function Name		: GetBelrivoVersion
'Purpose			: This function is for get the Raptivity Version Number
'***************************************************************************************
Public Shared Function GetBelrivoVersion() As String

    Dim xmlAssemblyInfo As XmlDocument = New XmlDocument()
    Try
        Dim nodeAssemblyInfo As XmlNode
        ' The version file sits in the same all-users application data subfolder as the error log.
        Dim sAssemblyInfoXMLPath As String = AllUsersApplicationDataPath & "\Raptivity\AssemblyInfo.xml"

        xmlAssemblyInfo.Load(sAssemblyInfoXMLPath)

        If Not xmlAssemblyInfo Is Nothing Then
            nodeAssemblyInfo = xmlAssemblyInfo.DocumentElement.SelectSingleNode("//AssemblyInfo")
            ' The version is the "version" attribute of the first child of the first AssemblyInfo
            ' element. A missing file, element, child or attribute throws, is logged, and the
            ' function returns Nothing.
            Return nodeAssemblyInfo.FirstChild.Attributes("version").Value
        End If
    Catch ex As Exception
        Utils.LogException(CLASSNAME & ".GetBelrivoVersion, " & ex.Source, ex.Message)
    Finally
        xmlAssemblyInfo = Nothing
    End Try

End Function
End Class
