Imports Microsoft.Win32
Imports System.IO
Imports System.Security.Principal
Imports System.Reflection

Module Register

#Region " Declarations "

    ''' <summary>
    ''' Created in main before any command is dispatched; Install and Uninstall call its pack-info,
    ''' DLL, all-user-file and pyramid-entry methods, so they depend on main having set it first.
    ''' </summary>
    Private _PathManager As RPathManager
    ''' <summary>
    ''' Folder that holds trial.dat and its scratch files, set by TrialFilePath with a trailing
    ''' backslash. Every file method builds its paths from it, so TrialFilePath must run before any
    ''' of them, as main does.
    ''' </summary>
    Private _TrialFilePath As String
    ''' <summary>
    ''' Shared by Encrypt and Decrypt as the CAPICOM password secret, so trial.dat written by one
    ''' can only be read back by the other while both use this same value.
    ''' </summary>
    Private Const ENCRYPTION_PASSWORD As String = "<ENCRYPTION_PASSWORD>"
    Private Const CLASSNAME As String = "Register"

#End Region

#Region " Main Function "

    ''' <summary>
    ''' Takes command line arguments as input
    ''' Opens or Decrypts the license file
    ''' Modify the file entires depending onthe commandline agument
    ''' Return sucess or failure
    ''' </summary>
    ''' <param></param>
    ''' <returns>see return parameter</returns>
    ''' <remarks></remarks>
    ''' 
    Function main() As Integer
        ' The outcome is reported only through the Integer result: 1 for a failed install or
        ' uninstall. Every other path, including a caught exception, reaches End Function and
        ' returns the Integer default 0.
        Try
            ' Register Capicom 
            RegisterCapicom()
            ' Created after RegisterCapicom so the path manager exists before Install or Uninstall
            ' touches it.
            _PathManager = New RPathManager              ' Create a new Instance of belrivo path manager class
            ' Sets _TrialFilePath; the boolean result is not checked, since building the path only
            ' fails if the folder lookup throws.
            TrialFilePath()                               ' Asign trial file path
            ' Find out the parameter whether Installation or uninstalltion
            ' The first command line argument is exe location hence ignored
            Dim astrCommandLine() As String = Environment.GetCommandLineArgs
            ' Index 1 is the command word; Install and Uninstall read index 2 themselves as the
            ' attribute list. With no arguments this index throws, which is logged below and main
            ' returns 0.
            Select Case astrCommandLine(1)
                Case "i"
                    ' Install shows its own message boxes for some failures; this generic error
                    ' covers any False result, and exit code 1 is returned.
                    If Install() Then
                    Else
                        MsgBox("ERR102: Some of the components could not be installed.", MsgBoxStyle.OkOnly)
                        Return 1
                    End If              ' call installation
                Case "u"
                    ' Uninstall logs its own failures, so only the exit code 1 is produced here.
                    If Not Uninstall() Then Return 1                ' call uninstallation
                ' The results of these two checks are not turned into an exit code; they act
                ' through marker files and message boxes.
                Case "checkPacksActivated"
                    CheckAnyPackActivated()
                Case "checkUserAndLicenseFile"
                    CheckUserAndLicenseFile()
            End Select
        Catch ex As Exception
            ' LogException has no Try of its own, so a failure while writing the log would escape
            ' main.
            LogException("Register.main, " + ex.Source, ex.Message)
        End Try
    End Function
#End Region

#Region " Registration "

    ''' <summary>
    ''' registers the Capicom.dll
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    ''' 
    Private Function RegisterCapicom() As Boolean
        Dim oProcessInfo As System.Diagnostics.ProcessStartInfo = New ProcessStartInfo()
        Dim oProcess As System.Diagnostics.Process = New Process()
        Dim strFilePath As String
        Dim strExePath As String
        ' The result comes only from whether copying and starting the process throw; the exit code
        ' of RegSvr32 is not examined, so a silent registration failure still returns True.
        Try
            strExePath = Environment.GetFolderPath(Environment.SpecialFolder.System) & "/RegSvr32.exe"
            strFilePath = Environment.GetFolderPath(Environment.SpecialFolder.System) & "/Capicom.dll"
            ' The DLL is copied from the program's startup folder only when the system folder
            ' lacks it. An existing copy is never replaced.
            If Not IO.File.Exists(strFilePath) Then
                IO.File.Copy(Application.StartupPath & "/Capicom.dll", strFilePath)
            End If
            oProcessInfo.FileName = strExePath
            ' /s runs RegSvr32 silently, so no dialog appears whatever the registration result.
            oProcessInfo.Arguments = strFilePath & " /s"
            oProcess.StartInfo = oProcessInfo
            oProcess.Start()
            ' Waiting here ensures the COM component is registered before Encrypt and Decrypt
            ' create CAPICOM objects later in the run.
            oProcess.WaitForExit()
            Return True
        Catch ex As Exception
            LogException("Register.RegisterCapicom, " + ex.Source, ex.Message)
            Return False
        End Try
    End Function
#End Region

#Region " Top level Installation and uninstallation Functions "

    ''' <summary>
    ''' Takes command line arguments as input
    ''' Decrypts the license file
    ''' Add file entires depending on the commandline agument 
    ''' Encrypts the license file
    ''' </summary>
    ''' <param></param>
    ''' <returns>see return parameter</returns>
    ''' <remarks></remarks>
    ''' 
    Public Function Install() As Boolean
        Try
            Dim strProductId As String
            Dim strSessionId As String
            Dim iCount As Integer
            Dim astrAttributeList() As String
            Dim strAttributeList As String
            ' The attribute list is the third command-line token, such as "Pack_One$Pack_Two". A
            ' missing token throws, which is caught and returns False.
            strAttributeList = Environment.GetCommandLineArgs(2)

            ' Lower-casing the argument is redundant with CompareMethod.Text, which already
            ' ignores case. When the argument is neither resource-string product name, the
            ' pack-info XML update path runs. Otherwise all-user files are copied.
            If Not (StrComp(strAttributeList.ToLower(), RPathManager.GetString("BELRIVO_CORE"), CompareMethod.Text) = 0 Or _
                StrComp(strAttributeList.ToLower(), RPathManager.GetString("BELRIVO_ZEST"), CompareMethod.Text) = 0) Then
                ' A failed XML update stops the install before trial.dat is touched, so the
                ' license file stays encrypted and unchanged.
                If Not _PathManager.CheckAndUpdatePackInfoXmlFile() Then
                    MsgBox(RPathManager.GetString("UPDATE_ERROR") & Environment.NewLine & RPathManager.GetString("CONTACT_DETAILS"), 48, RPathManager.GetString("BELRIVO"))
                    Return False
                End If
                ' Neither the schema DLL update nor the suite activation replacement can stop the
                ' install. A True result from the replacement is only recorded in the log.
                _PathManager.UpdateXMLSchemaDlls()
                If _PathManager.CheckAndReplaceSuiteActivationDll() = True Then
                    LogException("Register.Install, " + RPathManager.GetString("ASSEMBLY_UPDATE"), "Succes")
                End If
            Else

                ' For the two named products, the install aborts with a message before trial.dat
                ' is touched if copying fails.
                If Not _PathManager.CopyAlluserFiles() Then
                    MsgBox(RPathManager.GetString("FILE_COPY_ERROR") & Environment.NewLine & RPathManager.GetString("CONTACT_DETAILS"), 48, RPathManager.GetString("BELRIVO"))
                    Return False
                End If
                _PathManager.RemovePIInfoXMLFileOnInstallation()

            End If
            ' trial.dat must be plaintext before AddFileEntry, which edits it line by line.
            ' EncryptFile below restores the encrypted form.
            DecryptFile()
            _PathManager.RemoveHashtableFile()

            ' Underscores stand for spaces because the whole list arrives as one command-line
            ' token. Example: "Pack_One$Pack_Two" becomes "Pack One" and "Pack Two", and each gets
            ' a "Pack One=false" style line.
            strAttributeList = strAttributeList.Replace("_", " ")
            astrAttributeList = Split(strAttributeList, "$")
            For iCount = 0 To astrAttributeList.Length - 1
                AddFileEntry(astrAttributeList(iCount))
            Next
            ' After this, trial.dat is encrypted again. ReadFileEntry below expects this, because
            ' it decrypts in memory rather than reading plaintext.
            EncryptFile()

            ' Re-read because strAttributeList was overwritten with spaces above and would no
            ' longer match the product names.
            strAttributeList = Environment.GetCommandLineArgs(2)
            If StrComp(strAttributeList.ToLower(), RPathManager.GetString("BELRIVO_CORE"), CompareMethod.Text) = 0 Or _
                StrComp(strAttributeList.ToLower(), RPathManager.GetString("BELRIVO_ZEST"), CompareMethod.Text) = 0 Then
                Dim oRegistryKey As RegistryKey
                ' Opened read-only. If the key is absent, strProductId stays Nothing and is passed
                ' on as is.
                oRegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion", False)
                If Not IsNothing(oRegistryKey) Then
                    strProductId = CType(oRegistryKey.GetValue("ProductId"), String)
                End If
                ' Must follow EncryptFile, since ReadFileEntry decrypts the file contents itself.
                ' If no SessionID line exists, "NA" is passed to the path manager.
                strSessionId = ReadFileEntry("SessionID")
                _PathManager.CreatePyramidFileEntry(strProductId, strSessionId)
            End If
            Return True

        Catch ex As Exception
            LogException("Register.Install, " + ex.Source, ex.Message)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Takes command line arguments as input
    ''' Decrypts the license file
    ''' Remove file entires depending on the commandline agument 
    ''' Encrypts the license file
    ''' </summary>
    ''' <param></param>
    ''' <returns>see return parameter</returns>
    ''' <remarks></remarks>
    ''' 
    Public Function Uninstall() As Boolean
        Try
            Dim intCount As Integer
            Dim astrAttributeList() As String
            Dim strAttributeList As String
            ' Same decrypt, edit, encrypt sequence as Install. DeleteFileEntry needs plaintext
            ' lines to match keys.
            DecryptFile()                                ' 1. Decrypt the Licence file

            ' The same "$"-separated, underscore-for-space token format as Install, so "Pack_One"
            ' removes the line keyed "Pack One".
            strAttributeList = Environment.GetCommandLineArgs(2)
            strAttributeList = strAttributeList.Replace("_", " ")
            astrAttributeList = Split(strAttributeList, "$")
            For intCount = 0 To UBound(astrAttributeList)
                DeleteFileEntry(astrAttributeList(intCount))    ' 2. Remove the required entries
            Next
            EncryptFile()                                ' 3. Encrypt the Licence file

            ' Re-read for the product-name comparison, because the spaced version above would not
            ' match.
            strAttributeList = Environment.GetCommandLineArgs(2)
            If StrComp(strAttributeList.ToLower(), RPathManager.GetString("BELRIVO_CORE"), CompareMethod.Text) = 0 Or _
                StrComp(strAttributeList.ToLower(), RPathManager.GetString("BELRIVO_ZEST"), CompareMethod.Text) = 0 Then
                ' Runs only for the two named products, and only after the license file has been
                ' re-encrypted.
                _PathManager.DeletePyramidFileEntry()
                _PathManager.DeletAlluserFiles()
                _PathManager.CreatePIInfoXMLFileOnUninstallation()
            End If
            Return True
        Catch ex As Exception
            LogException("Register.Uninstall, " + ex.Source, ex.Message)
            Return False
        End Try
    End Function

#End Region

#Region " File Operations  "

    ''' <summary>
    ''' This function takes the trial file path 
    ''' </summary>
    ''' <param></param>
    ''' <returns>see return parameter</returns>
    ''' <remarks>This function assigns trial file path</remarks>
    ''' 
    Public Function TrialFilePath() As Boolean
        Try
            ' The trailing backslash matters to IsFileCorrupted, which appends "Trial.dat" with no
            ' separator. Other methods add "\trial.dat", giving a doubled backslash that Windows
            ' path handling accepts.
            _TrialFilePath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Belrivo\Interactivities\"
            Return True
        Catch ex As Exception
            LogException("Register.TrialFilePath, " + ex.Source, ex.Message)
            Return False
        End Try
    End Function

#End Region

#Region " File Entry Operations  "

    ''' <summary>
    ''' Takes  a file entry to be added form the command line as Input
    ''' Adds file entires depending onthe commandline agument 
    ''' Return sucess or failure
    ''' </summary>
    ''' <param></param>
    ''' <returns>see return parameter</returns>
    ''' <remarks></remarks>
    ''' 
    Public Function AddFileEntry(ByVal lsAttribute As String) As Boolean
        Dim objStreamReader As StreamReader
        Dim objStreamWriter As StreamWriter
        Dim lstr As String
        Try
            ' set the path to string
            If File.Exists(_TrialFilePath & "\temp.txt") Then
                ' A leftover temp.txt from an earlier run is removed before CreateText starts a
                ' fresh one.
                File.Delete(_TrialFilePath & "\temp.txt")
            End If
            ' Create a file to write to.
            objStreamWriter = File.CreateText(_TrialFilePath & "\temp.txt")
            ' Open the file to read from.
            objStreamReader = File.OpenText(_TrialFilePath & "\trial.dat")
            ' The first line is a header that IsFileCorrupted checks. It is copied unchanged, so
            ' the new entry is never inserted before it.
            lstr = objStreamReader.ReadLine() 'first line
            objStreamWriter.WriteLine(lstr)
            ' Every line is copied through. Each line whose trimmed text is "</PackInfo>",
            ' compared without case, first gets "attribute=false" written ahead of it, so the
            ' entry lands as the last item inside each PackInfo block.
            Do
                lstr = objStreamReader.ReadLine()
                If IsNothing(lstr) = False Then
                    If StrComp(lstr.Trim(), "</PackInfo>", CompareMethod.Text) = 0 Then
                        objStreamWriter.WriteLine(lsAttribute & "=" & "false")
                        objStreamWriter.WriteLine(lstr)
                        ' Continue Do jumps to the Loop Until test, skipping the second WriteLine
                        ' below so the closing tag is written only once.
                        Continue Do
                    End If
                    objStreamWriter.WriteLine(lstr)
                End If
            Loop Until IsNothing(lstr)
            ' Close the objStreamReader and objStreamWriter 
            If Not objStreamReader Is Nothing Then
                objStreamReader.Close()
                objStreamReader = Nothing
            End If
            If Not objStreamWriter Is Nothing Then
                objStreamWriter.Close()
                objStreamWriter = Nothing
            End If
            ' Remove Old File , rename new one
            File.Delete(_TrialFilePath & "\trial.dat")
            File.Move(_TrialFilePath & "\temp.txt", _TrialFilePath & "\trial.dat")
            File.Delete(_TrialFilePath & "\temp.txt")
            Return True
        Catch ex As Exception
            LogException("Register.AddFileEntry, " + ex.Source, ex.Message)
            Return False
        Finally
            ' Close the objStreamReader and objStreamWriter 
            If Not objStreamReader Is Nothing Then
                objStreamReader.Close()
                objStreamReader = Nothing
            End If
            If Not objStreamWriter Is Nothing Then
                objStreamWriter.Close()
                objStreamWriter = Nothing
            End If
            ' Runs on both success and failure, so a half-written temp.txt never survives a failed
            ' rewrite. The original trial.dat is only deleted on the success path.
            If (File.Exists(_TrialFilePath & "\temp.txt")) Then
                File.Delete(_TrialFilePath & "\temp.txt")
            End If
        End Try
    End Function
    ''' <summary>
    ''' Takes  a file entry to be removed form the command line as Input
    ''' Removes file entires depending onthe commandline agument 
    ''' Return sucess or failure
    ''' </summary>
    ''' <param></param>
    ''' <returns>see return parameter</returns>
    ''' <remarks></remarks>
    ''' 
    Public Function DeleteFileEntry(ByVal lsAttribute As String) As Boolean
        Dim objStreamReader As StreamReader
        Dim objStreamWriter As StreamWriter
        Dim lstr As String
        Dim astrArrayOfAttributes() As String
        Try
            ' Create a file to write to.
            objStreamWriter = File.CreateText(_TrialFilePath & "\temp.txt")
            ' Open the file to read from.
            objStreamReader = File.OpenText(_TrialFilePath & "\trial.dat")
            ' As in AddFileEntry, the header line is copied as is so the corruption check still
            ' finds it.
            lstr = objStreamReader.ReadLine() 'first line
            objStreamWriter.WriteLine(lstr)
            Do
                lstr = objStreamReader.ReadLine()
                If IsNothing(lstr) = False Then
                    ' Add only those lines that are not to be modified
                    astrArrayOfAttributes = Split(lstr.Trim(), "=")
                    ' Only lines with exactly one "=" are treated as entries. Tags such as
                    ' "<PackInfo>", and lines with two "=" signs, are always kept.
                    If astrArrayOfAttributes.Length = 2 Then
                        ' Only the key is compared, without case, and it is not trimmed itself.
                        ' "Pack One=false" is dropped for attribute "Pack One", but "Pack One
                        ' =false" splits to "Pack One " and is kept.
                        If Not (StrComp(astrArrayOfAttributes(0), lsAttribute, CompareMethod.Text) = 0) Then
                            objStreamWriter.WriteLine(lstr)
                        End If
                    Else
                        ' Non-entry lines pass through unchanged, preserving the PackInfo tags and
                        ' the header.
                        objStreamWriter.WriteLine(lstr)
                    End If
                End If
            Loop Until IsNothing(lstr)
            ' Close the objStreamReader and objStreamWriter 
            If Not objStreamReader Is Nothing Then
                objStreamReader.Close()
                objStreamReader = Nothing
            End If
            If Not objStreamWriter Is Nothing Then
                objStreamWriter.Close()
                objStreamWriter = Nothing
            End If
            ' Remove Old File , rename new one
            File.Delete(_TrialFilePath & "\trial.dat")
            ' The same replace step as AddFileEntry, done only after both streams are closed.
            File.Move(_TrialFilePath & "\temp.txt", _TrialFilePath & "\trial.dat")
            File.Delete(_TrialFilePath & "\temp.txt")
            Return True
        Catch ex As Exception
            LogException("Register.DeleteFileEntry, " + ex.Source, ex.Message)
            Return False
        Finally
            ' Close the objStreamReader and objStreamWriter 
            If Not objStreamReader Is Nothing Then
                objStreamReader.Close()
                objStreamReader = Nothing
            End If
            If Not objStreamWriter Is Nothing Then
                objStreamWriter.Close()
                objStreamWriter = Nothing
            End If
            If (File.Exists(_TrialFilePath & "\temp.txt")) Then
                File.Delete(_TrialFilePath & "\temp.txt")
            End If
        End Try
    End Function

    ''' <summary>
    ''' Takes  a file entry to be read form the command line as Input
    ''' Decrypts the license file
    ''' Reads file entires depending onthe commandline agument 
    ''' Return value 
    ''' </summary>
    ''' <param></param>
    ''' <returns>see return parameter</returns>
    ''' <remarks></remarks>
    ''' 
    Public Function ReadFileEntry(ByVal lsAttribute As String) As String
        Dim objStreamReader As StreamReader
        Dim lstrDecrypted As String
        Dim lstrAllLines As String
        Dim lstrEachLine As String
        Dim lintCount As Integer
        Dim lastrArrayOfAttributes() As String
        Dim lastrArray() As String
        Try
            ' Unlike the edit methods, this expects trial.dat to be encrypted and never rewrites
            ' it. Decryption happens only in memory.
            objStreamReader = File.OpenText(_TrialFilePath & "\trial.dat")
            lstrAllLines = objStreamReader.ReadToEnd()
            objStreamReader.Close()
            objStreamReader = Nothing
            lstrDecrypted = Decrypt(lstrAllLines)
            ' Splitting on line feed can leave a carriage return at each line end. Trim below
            ' removes it, so "SessionID=abc" followed by CR still yields "abc".
            lastrArray = Split(lstrDecrypted, vbLf)
            For lintCount = 0 To lastrArray.Length - 1
                lstrEachLine = lastrArray(lintCount)
                lastrArrayOfAttributes = Split(lstrEachLine.Trim(), "=")
                If lastrArrayOfAttributes.Length = 2 Then
                    If StrComp(lastrArrayOfAttributes(0), lsAttribute, CompareMethod.Text) = 0 Then
                        ' The first matching key wins. If the same key appears more than once,
                        ' later duplicates are ignored.
                        Return lastrArrayOfAttributes(1)
                    End If
                End If
            Next
            ' "NA" means no entry matched. On an exception the function instead returns Nothing,
            ' the String default, after logging.
            Return "NA"
        Catch ex As Exception
            LogException("Register.ReadFileEntry, " + ex.Source, ex.Message)
        Finally
            If Not objStreamReader Is Nothing Then
                objStreamReader.Close()
                objStreamReader = Nothing
            End If
        End Try
    End Function
#End Region

#Region " Error Handling "

    ''' <summary>
    ''' Logs the exception in to file
    ''' </summary>
    ''' <param></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' 
    Public Function LogException(ByVal pstrErrorSource As String, _
                                    ByVal pstrErrorDescription As String, _
                                        Optional ByVal pbRaiseEexception As Boolean = False) As Boolean
        ' All log entries go to one file under the common application data folder, shared by every
        ' method here.
        Dim strFilePath As String = (Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Belrivo\Setup_ErrorLog.txt")
        Dim streamWriter As StreamWriter
        ' Built by hand as day/month/year plus the short time, so the date order does not depend
        ' on the machine's regional date format.
        Dim DateAndTime As String = DateTime.Now.Day.ToString() + "/" + DateTime.Now.Month.ToString() + "/" + DateTime.Now.Year.ToString() + " " + DateTime.Now.ToShortTimeString()
        ' CreateDirectory does nothing if the folder exists. It ensures the first log write
        ' succeeds on a fresh machine.
        Directory.CreateDirectory(Path.GetDirectoryName(strFilePath))
        ' Each call appends a three-line block, and the last line ends with an extra newline that
        ' separates entries.
        If File.Exists(strFilePath) Then
            streamWriter = File.AppendText(strFilePath)
        Else
            streamWriter = File.CreateText(strFilePath)
        End If
        streamWriter.WriteLine("Error occured on : " & DateAndTime)
        streamWriter.WriteLine("Source : " & pstrErrorSource)
        streamWriter.WriteLine("Error Description : " & pstrErrorDescription & Environment.NewLine)
        streamWriter.Close()
        streamWriter = Nothing
    End Function


#End Region

#Region " Encryption Functions "

    ''' <summary>
    ''' Takes a string as input
    ''' Encrypts the string using Capicom
    ''' Returns the encrypted string 
    ''' </summary>
    ''' <param></param>
    ''' <returns>see return parameter</returns>
    ''' <remarks></remarks>
    ''' 
    Public Function Encrypt(ByVal strSourceDataBuffer As String) As String
        Try
            ' Requires CAPICOM to be registered as a COM component, which RegisterCapicom arranges
            ' at startup.
            Dim oEncryptedData As New CAPICOM.EncryptedData
            Dim objOutput As Object
            ' An empty buffer only shows a message; encryption still proceeds with the empty
            ' content.
            If strSourceDataBuffer = "" Then
                MsgBox("Databuffer can not be empty")
            End If
            oEncryptedData.Algorithm.Name = _
            CAPICOM.CAPICOM_ENCRYPTION_ALGORITHM.CAPICOM_ENCRYPTION_ALGORITHM_RC2
            oEncryptedData.Algorithm.KeyLength = CAPICOM.CAPICOM_ENCRYPTION_KEY_LENGTH.CAPICOM_ENCRYPTION_KEY_LENGTH_40_BITS
            oEncryptedData.Content = strSourceDataBuffer
            ' A password secret makes CAPICOM derive the key from ENCRYPTION_PASSWORD, so Decrypt
            ' must call SetSecret with the same value.
            oEncryptedData.SetSecret(ENCRYPTION_PASSWORD, _
            CAPICOM.CAPICOM_SECRET_TYPE.CAPICOM_SECRET_PASSWORD)
            ' Base64 output keeps the result as plain text, so EncryptFile can write it with a
            ' StreamWriter and Decrypt can later take it back as a string.
            objOutput = oEncryptedData.Encrypt( _
            CAPICOM.CAPICOM_ENCODING_TYPE.CAPICOM_ENCODE_BASE64)
            ' An empty output becomes the empty string. On an exception the function returns
            ' Nothing after logging.
            If Len(objOutput) < 1 Then
                Encrypt = ""
            Else
                Encrypt = CType(objOutput, String)
            End If
            oEncryptedData = Nothing
        Catch ex As Exception
            LogException("Register.Encrypt, " + ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Takes a string as input
    ''' Descrypts the string using Capicom
    ''' Returns the decrypted string 
    ''' </summary>
    ''' <param></param>
    ''' <returns>see return parameter</returns>
    ''' <remarks></remarks>
    ''' 
    Public Function Decrypt(ByVal strEncryptedData As String) As String
        Try
            Dim oEncryptedData As New CAPICOM.EncryptedData
            oEncryptedData.Algorithm.Name = _
            CAPICOM.CAPICOM_ENCRYPTION_ALGORITHM.CAPICOM_ENCRYPTION_ALGORITHM_RC2
            oEncryptedData.Algorithm.KeyLength = CAPICOM.CAPICOM_ENCRYPTION_KEY_LENGTH.CAPICOM_ENCRYPTION_KEY_LENGTH_56_BITS
            oEncryptedData.SetSecret(ENCRYPTION_PASSWORD, _
            CAPICOM.CAPICOM_SECRET_TYPE.CAPICOM_SECRET_PASSWORD)
            ' CAPICOM reads the algorithm from the encoded blob and uses the password set above to
            ' recover the content.
            oEncryptedData.Decrypt(strEncryptedData)
            Dim strContent As String
            ' On failure, for example when the input is not a valid blob, the exception is logged
            ' and the function returns Nothing, which callers then split or write as empty text.
            strContent = oEncryptedData.Content
            Decrypt = strContent
        Catch ex As Exception
            LogException("Register.Decrypt, " + ex.Source, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Reads the license file
    ''' Encrypts the contents
    ''' Writes back the content to the license file
    ''' </summary>
    ''' <param></param>
    ''' <returns>see return parameter</returns>
    ''' <remarks></remarks>
    ''' 
    Public Function EncryptFile() As Boolean
        Dim streamReader As StreamReader
        Dim streamWriter As StreamWriter
        Dim strSourceFilePath As String
        Dim strTargetFilePath As String
        Dim strReadData As String
        Dim StrEncryptedData As String
        ' Uses the same scratch name, decty.txt, as DecryptFile. The two never run at once,
        ' because each removes the file before returning on success.
        strSourceFilePath = _TrialFilePath & "\trial.dat"
        strTargetFilePath = _TrialFilePath & "\decty.txt"
        Try
            ' A stale scratch file from an interrupted run is cleared before writing.
            If File.Exists(strTargetFilePath) Then File.Delete(strTargetFilePath)
            streamWriter = File.CreateText(strTargetFilePath)
            streamReader = File.OpenText(strSourceFilePath)
            strReadData = streamReader.ReadToEnd()
            StrEncryptedData = CType(Encrypt(strReadData), String)
            streamWriter.Write(StrEncryptedData)
            ' Both streams are closed before the delete and copy below; open handles would make
            ' those file operations fail.
            If Not streamReader Is Nothing Then
                streamReader.Close()
                streamReader = Nothing
            End If
            If Not streamWriter Is Nothing Then
                streamWriter.Close()
                streamWriter = Nothing
            End If
            ' If the Copy below fails after this Delete, trial.dat is missing and only decty.txt
            ' holds the encrypted data.
            File.Delete(strSourceFilePath)
            File.Copy(strTargetFilePath, strSourceFilePath)
            File.Delete(strTargetFilePath)
            Return True
        Catch ex As Exception
            LogException("Register.EncryptFile, " + ex.Source, ex.Message)
            Return False
        Finally
            If Not streamReader Is Nothing Then
                streamReader.Close()
                streamReader = Nothing
            End If
            If Not streamWriter Is Nothing Then
                streamWriter.Close()
                streamWriter = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads the license file
    ''' Decrypts the contents
    ''' Writes back the contents to the license file
    ''' </summary>
    ''' <param></param>
    ''' <returns>see return parameter</returns>
    ''' <remarks></remarks>
    ''' 
    Public Function DecryptFile() As Boolean
        Dim streamReader As StreamReader
        Dim streamWriter As StreamWriter
        Dim strSourceFilePath As String
        Dim strTargetFilePath As String
        Dim strReadData As String
        Dim strDecryptedData As String
        ' Writes the decrypted text back over trial.dat, so until EncryptFile runs the license
        ' file sits on disk as plaintext.
        strSourceFilePath = _TrialFilePath & "\trial.dat"
        strTargetFilePath = _TrialFilePath & "\decty.txt"
        Try
            If File.Exists(strTargetFilePath) Then File.Delete(strTargetFilePath)
            streamWriter = File.CreateText(strTargetFilePath)
            streamReader = File.OpenText(strSourceFilePath)
            strReadData = streamReader.ReadToEnd()
            strDecryptedData = CType(Decrypt(strReadData), String)
            streamWriter.Write(strDecryptedData)
            If Not streamReader Is Nothing Then
                streamReader.Close()
                streamReader = Nothing
            End If
            If Not streamWriter Is Nothing Then
                streamWriter.Close()
                streamWriter = Nothing
            End If
            ' Copy with overwrite replaces trial.dat in one step, unlike EncryptFile's separate
            ' delete and copy.
            File.Copy(strTargetFilePath, strSourceFilePath, True)
            File.Delete(strTargetFilePath)
            Return True
        Catch ex As Exception
            LogException("Register.DecryptFile, " + ex.Source, ex.Message)
            Return False
        Finally
            If Not streamReader Is Nothing Then
                streamReader.Close()
                streamReader = Nothing
            End If
            If Not streamWriter Is Nothing Then
                streamWriter.Close()
                streamWriter = Nothing
            End If
        End Try
    End Function
#End Region

#Region " Check Packs Activated "
    ''' <summary>
    ''' Reads the license file and checks if any pack is activated
    ''' Creates a marker file if any is activated
    ''' </summary>
    ''' <param></param>
    ''' <returns>see return parameter</returns>
    ''' <remarks></remarks>
    ''' 
    Public Function CheckAnyPackActivated() As Boolean
        Dim strFilePath As String = (_TrialFilePath & "\trial.dat")
        Dim strTempFilePath As String = (_TrialFilePath & "\temps.txt")
        Dim streamWriter As StreamWriter
        Dim streamReader As StreamReader
        Dim strReadData As String
        Dim strDecryptedData As String
        Dim astrArray() As String
        Dim strLine As String
        Dim iStart As Integer
        Dim istrCount As Integer
        Dim astrIndividualLine() As String
        Dim astrActivateArray() As String
        Try
            ' temps.txt is never written here; it is only removed at the start and end.
            If File.Exists(_TrialFilePath & "\temps.txt") Then File.Delete(_TrialFilePath & "\temps.txt")
            ' If trial.dat is missing, the method skips the scan and returns True without creating
            ' a marker.
            If File.Exists(strFilePath) Then
                streamReader = File.OpenText(strFilePath)
                strReadData = streamReader.ReadToEnd()
                streamReader.Close()
                streamReader = Nothing
                strDecryptedData = CType(Decrypt(strReadData), String)
                ' The file is decrypted in memory only; trial.dat stays encrypted.
                astrArray = Split(strDecryptedData, vbLf)
                For iStart = 0 To astrArray.Length - 1
                    strLine = astrArray(iStart)
                    ' Only lines after "<PackInfo>", compared without case, are examined. Lines
                    ' before it are skipped.
                    If StrComp(strLine.Trim(), "<PackInfo>", CompareMethod.Text) = 0 Then
                        For istrCount = iStart + 1 To astrArray.Length - 1
                            strLine = astrArray(istrCount)
                            If StrComp(strLine.Trim(), "</PackInfo>", CompareMethod.Text) = 0 Then
                                ' Exit Function leaves the return value at its default False, both
                                ' here at the closing tag and after the marker is created below.
                                ' The Finally block still runs.
                                Exit Function
                            End If
                            ' Every line inside the block must contain "=". A line without one
                            ' makes index 1 throw, which is logged and returns False.
                            astrIndividualLine = strLine.Split("=")
                            astrActivateArray = (astrIndividualLine(1)).Split("$")
                            ' Only the part before the first "$" counts. "Pack One=true$x" creates
                            ' the marker, while "Pack One=false" does not.
                            If StrComp(astrActivateArray(0).ToLower(), "true", CompareMethod.Text) = 0 Then
                                If Not Directory.Exists("c:\temp") Then
                                    Directory.CreateDirectory("c:\temp")
                                End If
                                If File.Exists("c:\temp\PacksActivated.txt") Then
                                    File.Delete("c:\temp\PacksActivated.txt")
                                End If
                                ' The marker file is recreated fresh for the first activated pack
                                ' found. Its presence, not its content, is what it conveys.
                                File.Create("c:\temp\PacksActivated.txt")
                                Exit Function
                            End If
                        Next
                    End If
                Next
            End If
            ' Reached only when trial.dat is missing or has no PackInfo block with an activated
            ' entry.
            If File.Exists(_TrialFilePath & "\temps.txt") Then File.Delete(_TrialFilePath & "\temps.txt")
            Return True
        Catch ex As Exception
            LogException("Register.CheckAnyPackActivated, " + ex.Source, ex.Message)
            Return False
        Finally
            If Not streamReader Is Nothing Then
                streamReader.Close()
                streamReader = Nothing
            End If
            If Not streamWriter Is Nothing Then
                streamWriter.Close()
                streamWriter = Nothing
            End If
            If (File.Exists(_TrialFilePath & "\temps.txt")) Then
                File.Delete(_TrialFilePath & "\temps.txt")
            End If
        End Try
    End Function
#End Region

#Region "To do the USER authentication and check license file"

    ''' <summary>
    ''' Checks the system configuration
    ''' </summary>
    ''' <remarks>Licence file to read register entries </remarks>
    Public Function CheckUserAndLicenseFile() As Boolean
        Dim strTrialPath As String
        Dim strTempFilePath As String
        Try
            ' IsAuthenticatedUser also runs RegisterCapicom again, so the Decrypt inside
            ' IsFileCorrupted can use CAPICOM.
            If Not IsAuthenticatedUser() Then
                MsgBox(RPathManager.GetString("AUTHENTICATION_ISSUE"), 16, RPathManager.GetString("BELRIVO"))
                Return False
            End If
            ' The corruption check runs only if the license folder exists, so a first install with
            ' no folder passes.
            strTrialPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Belrivo\" & "Interactivities"
            If System.IO.Directory.Exists(strTrialPath) Then
                ' IsFileCorrupted also reports True when trial.dat is absent from an existing
                ' folder.
                If IsFileCorrupted() Then
                    MsgBox(RPathManager.GetString("LICENSE_FILE_CORRUPTED"), 16, RPathManager.GetString("BELRIVO"))
                    Return False
                End If
            End If
            ' Creating this file needs write access to the system folder. A denial throws, is
            ' logged, and returns False.
            strTempFilePath = Environment.GetFolderPath(Environment.SpecialFolder.System) & "\TestAuthentication.txt"
            If Not System.IO.File.Exists(strTempFilePath) Then
                System.IO.File.CreateText(strTempFilePath)
            End If
            Return True
        Catch ex As Exception
            LogException("Register.CheckUserAndLicenseFile, " + ex.Source, ex.Message)
            Return False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Checks if user is logged on correctly and if capicom is registered. 
    ''' </summary>
    ''' <returns>True if the user is an authenticated user.</returns>
    ''' <remarks></remarks>
    Public Function IsAuthenticatedUser() As Boolean
        Try
            'Get the current user in a WindowsPrincipal object
            Dim oCurrentUser As WindowsIdentity = WindowsIdentity.GetCurrent()
            ' Only the principal's identity is consulted. No role or group membership is checked.
            Dim oP As New WindowsPrincipal(oCurrentUser)

            'if the user is not authenticated return false
            If Not oP.Identity.IsAuthenticated Then
                Return False
            End If

            'check if capicom register successfully
            If Not RegisterCapicom() Then
                ' A failed registration makes the user check fail, so license file decryption
                ' depends on this step.
                Return False
            End If
            Return True
        Catch ex As Exception
            LogException("Register.IsAuthenticatedUser, " + ex.Source, ex.Message)
            Return False
        Finally
            'if the user is not authenticated write to the error log
            If IsAuthenticatedUser = False Then
                ' A failed check is logged once more here, in addition to any exception already
                ' logged by the Catch.
                LogException("Register.IsAuthenticatedUser, ", "User is not authenticated user.")
            End If
        End Try
    End Function

    ''' <summary>
    ''' Checks if the file is corrupted or not
    ''' </summary>
    ''' <returns>True if the file get corrupted. </returns>
    ''' <remarks></remarks>
    Public Function IsFileCorrupted() As Boolean
        Dim objStreamReader As StreamReader
        Try
            Dim strReadData As String
            Dim strDecryptedData As String
            Dim astrArray() As String
            ' Depends on _TrialFilePath ending in a backslash, since no separator is added before
            ' "Trial.dat".
            Dim strFilePath As String = (_TrialFilePath & "Trial.dat")
            ' A missing file counts as corrupted, so CheckUserAndLicenseFile blocks when the
            ' folder exists without trial.dat.
            If Not System.IO.File.Exists(strFilePath) Then
                Return True
            End If

            objStreamReader = File.OpenText(strFilePath)
            strReadData = objStreamReader.ReadToEnd()
            objStreamReader.Close()
            objStreamReader = Nothing
            ' A failed decryption returns Nothing, which Split turns into an array holding one
            ' empty string. That mismatches the header and yields True.
            strDecryptedData = CType(Decrypt(strReadData), String)
            astrArray = Split(strDecryptedData, vbLf)
            ' Only the first decrypted line is checked, against the fixed header line that
            ' AddFileEntry and DeleteFileEntry always preserve. The other entries are not
            ' validated.
            If StrComp(astrArray(0).Trim(), "/*********Do not delete this file********/", CompareMethod.Text) = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            ' Any exception, such as an unreadable file, is treated as corruption.
            LogException("Register.IsFileCorrupted, " + ex.Source, ex.Message)
            Return True
        Finally
            If Not objStreamReader Is Nothing Then
                objStreamReader.Close()
                objStreamReader = Nothing
            End If
        End Try
    End Function
#End Region


End Module
