Imports System.Security.Cryptography
Imports System.Text
Imports System.IO

''' <summary>
''' Wraps an external TripleDES type so that strings can be encrypted to Base64 text files per data
''' category, or to uppercase hex request codes using that type's default constructor; exceptions
''' are logged to IB_ErrorLog.txt and turned into empty results rather than rethrown.
''' </summary>
Public Class FusionCryptography
    ''' <summary>
    ''' Shared by every instance, so all methods log through one handler.
    ''' </summary>
    Public Shared ExceptionLogger As FusionExceptionHandler.ExceptionHandler = New FusionExceptionHandler.ExceptionHandler()
    ''' <summary>
    ''' Created fresh by each encrypt or decrypt call and set back to Nothing in its Finally block,
    ''' so no cipher object lives between calls; since this and encBytes are instance fields, one
    ''' instance should not run two calls at once.
    ''' </summary>
    Private objEncrtptDecrypt As REngineCrito.TripleDES
    Private encBytes() As Byte
    ''' <summary>
    ''' Filled by SetEncryptionPassword through its ByRef parameters just before each file encrypt
    ''' or decrypt, then handed to FusionEncrypt or FusionDecrypt.
    ''' </summary>
    Private EncryptionKey() As Byte = Nothing
    Private EncryptionIV() As Byte = Nothing
    Private Const CLASSNAME As String = "FusionCryptography"
    ''' <summary>
    ''' Resolved once, when the type is first used, to the machine-wide application data folder.
    ''' </summary>
    Public Shared AllUsersApplicationDataPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)


    ''' <summary>
    '''This method is just a stub that calls the LogException method of the ExceptionHandler class.
    ''' </summary>
    ''' <remarks>No throws</remarks>
    Public Shared Sub LogException(ByRef pObjException As Exception, ByVal pstrErrorSource As String)
        ' The source label is the class name plus the method name, so the log shows which wrapper
        ' failed.
        ExceptionLogger.LogException(pObjException, "IB_ErrorLog.txt", pstrErrorSource, "")
    End Sub

    ''' <summary>
    ''' Returns Base64 of the cipher bytes, "" after a logged exception, and Nothing when the input
    ''' is Nothing or empty.
    ''' </summary>
    Public Function FusionEncrypt(ByRef prmsDecryptedData As String, ByRef Key() As Byte, ByRef IV() As Byte) As String

        Dim cryptoStreamReader As StreamReader
        Dim encryptedString As String = String.Empty
        Try
            objEncrtptDecrypt = GetFusionCryptoObject(Key, IV)


            ' VB compares Nothing as an empty string here, so both Nothing and "" skip encryption
            ' and the function falls through returning Nothing.
            If prmsDecryptedData <> Nothing Then
                encBytes = objEncrtptDecrypt.Encrypt(prmsDecryptedData)
                Return Convert.ToBase64String(encBytes)


            End If

        Catch ex As Exception
            LogException(ex, CLASSNAME + ".FusionEncrypt")
            Return ""
        Finally
            cryptoStreamReader = Nothing
            objEncrtptDecrypt = Nothing

        End Try

    End Function

    ''' <summary>
    ''' Reverses FusionEncrypt: Base64 text that fails to decode throws inside the Try, is logged,
    ''' and gives "".
    ''' </summary>
    Public Function FusionDecrypt(ByRef prmsEncryptedData As String, ByRef Key() As Byte, ByRef IV() As Byte) As String

        Dim cryptoStreamReader As StreamReader

        Try
            objEncrtptDecrypt = GetFusionCryptoObject(Key, IV)

            If prmsEncryptedData <> Nothing Then
                encBytes = Convert.FromBase64String(prmsEncryptedData)
                Return objEncrtptDecrypt.Decrypt(encBytes)

            End If

        Catch ex As Exception

            LogException(ex, CLASSNAME + ".FusionDecrypt")
            Return ""
        Finally
            cryptoStreamReader = Nothing
            objEncrtptDecrypt = Nothing
        End Try

    End Function
    ''' <summary>
    ''' A new instance is built on every call; when either Key or IV is Nothing the parameterless
    ''' constructor is used, which is how the request-code methods get the type's default key.
    ''' </summary>
    Private Function GetFusionCryptoObject(ByRef Key() As Byte, ByRef IV() As Byte) As REngineCrito.TripleDES

        Dim strFusionEncryptClass As String = "REngineCrito.TripleDES"
        Dim strEncryptAssembly As String = "REngineCrito, Version=1.0.0.0, Culture=neutral, PublicKeyToken=575e5a13786c2041"
        Dim objFusionEncrtptDecrypt As REngineCrito.TripleDES = Nothing
        Dim objParams(1) As Object

        If objFusionEncrtptDecrypt Is Nothing Then

            If Key IsNot Nothing And IV IsNot Nothing Then
                objFusionEncrtptDecrypt = New REngineCrito.TripleDES(Key, IV)
            Else
                objFusionEncrtptDecrypt = New REngineCrito.TripleDES()
            End If

        End If
        Return objFusionEncrtptDecrypt

    End Function

    ''' <summary>
    ''' Returns True only after the file is written; the key and IV for Categories are set first
    ''' because FusionEncrypt reads them through its parameters.
    ''' </summary>
    Public Function EncryptCategories(ByRef prmsDecryptedStr As String, ByRef prmsSaveFilePath As String) As Boolean
        Dim strEncryptedStr As String = ""
        EncryptCategories = False
        Try
            SetEncryptionPassword(EncryptionPasswordsOptions.Categories, EncryptionKey, EncryptionIV)
            strEncryptedStr = FusionEncrypt(prmsDecryptedStr, EncryptionKey, EncryptionIV)
            ' A "" result from non-empty input means FusionEncrypt caught an exception; for empty
            ' input FusionEncrypt returns Nothing, which also equals "", but the second test lets
            ' it through and an empty file is written.
            If strEncryptedStr = "" AndAlso prmsDecryptedStr <> "" Then Return False
            File.WriteAllText(prmsSaveFilePath, strEncryptedStr)
            EncryptCategories = True
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".EncryptCategories")
            EncryptCategories = False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Reads the whole file as text, then decrypts it with the Categories key; a missing file or
    ''' bad content gives "".
    ''' </summary>
    Public Function DecryptCategories(ByRef prmsEncryptedFilePath As String) As String
        Dim strEncryptedStr As String = ""
        DecryptCategories = ""
        Dim objStreamReader As StreamReader = Nothing
        Try
            objStreamReader = File.OpenText(prmsEncryptedFilePath)
            strEncryptedStr = objStreamReader.ReadToEnd()
            ' Closed as soon as the text is read so the file is not held open during decryption;
            ' the Finally block only closes it if an exception came first.
            objStreamReader.Close()
            objStreamReader = Nothing
            SetEncryptionPassword(EncryptionPasswordsOptions.Categories, EncryptionKey, EncryptionIV)
            DecryptCategories = FusionDecrypt(strEncryptedStr, EncryptionKey, EncryptionIV)
            strEncryptedStr = Nothing
        Catch ex As Exception
            DecryptCategories = ""
            LogException(ex, CLASSNAME + ".DecryptCategories")
        Finally
            If Not objStreamReader Is Nothing Then
                objStreamReader.Close()
                objStreamReader = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same steps as EncryptCategories, but with the IDX key and IV.
    ''' </summary>
    Public Function EncryptIDX(ByRef prmsDecryptedStr As String, ByRef prmsSaveFilePath As String) As Boolean
        Dim strEncryptedStr As String = ""
        EncryptIDX = False
        Try
            SetEncryptionPassword(EncryptionPasswordsOptions.IDX, EncryptionKey, EncryptionIV)
            strEncryptedStr = FusionEncrypt(prmsDecryptedStr, EncryptionKey, EncryptionIV)
            If strEncryptedStr = "" AndAlso prmsDecryptedStr <> "" Then Return False
            File.WriteAllText(prmsSaveFilePath, strEncryptedStr)
            EncryptIDX = True
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".EncryptIDX")
            EncryptIDX = False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Same steps as DecryptCategories, but with the IDX key and IV.
    ''' </summary>
    Public Function DecryptIDX(ByRef prmsEncryptedFilePath As String) As String
        Dim strEncryptedStr As String = ""
        DecryptIDX = ""
        Dim objStreamReader As StreamReader = Nothing
        Try
            objStreamReader = File.OpenText(prmsEncryptedFilePath)
            strEncryptedStr = objStreamReader.ReadToEnd()
            objStreamReader.Close()
            objStreamReader = Nothing
            SetEncryptionPassword(EncryptionPasswordsOptions.IDX, EncryptionKey, EncryptionIV)
            DecryptIDX = FusionDecrypt(strEncryptedStr, EncryptionKey, EncryptionIV)
            strEncryptedStr = Nothing
        Catch ex As Exception
            DecryptIDX = ""
            LogException(ex, CLASSNAME + ".DecryptIDX")
        Finally
            If Not objStreamReader Is Nothing Then
                objStreamReader.Close()
                objStreamReader = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Has no empty-result test, so whatever FusionEncrypt returns, including "" after a logged
    ''' failure, is written and True is returned.
    ''' </summary>
    Public Function EncryptLicense(ByRef prmsDecryptedStr As String, ByRef prmsSaveFilePath As String) As Boolean
        Dim strEncryptedStr As String = ""
        EncryptLicense = False
        Try
            SetEncryptionPassword(EncryptionPasswordsOptions.Licence, EncryptionKey, EncryptionIV)
            strEncryptedStr = FusionEncrypt(prmsDecryptedStr, EncryptionKey, EncryptionIV)
            File.WriteAllText(prmsSaveFilePath, strEncryptedStr)
            EncryptLicense = True
        Catch ex As Exception
            LogException(ex, CLASSNAME + ".EncryptLicense")
            EncryptLicense = False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Same steps as DecryptCategories, but with the Licence key and IV.
    ''' </summary>
    Public Function DecryptLicense(ByRef prmsEncryptedFilePath As String) As String
        Dim strEncryptedStr As String = ""
        DecryptLicense = ""
        Dim objStreamReader As StreamReader = Nothing
        Try
            objStreamReader = File.OpenText(prmsEncryptedFilePath)
            strEncryptedStr = objStreamReader.ReadToEnd()
            objStreamReader.Close()
            objStreamReader = Nothing
            SetEncryptionPassword(EncryptionPasswordsOptions.Licence, EncryptionKey, EncryptionIV)
            DecryptLicense = FusionDecrypt(strEncryptedStr, EncryptionKey, EncryptionIV)
            strEncryptedStr = Nothing
        Catch ex As Exception
            DecryptLicense = ""
            LogException(ex, CLASSNAME + ".DecryptLicense")
        Finally
            If Not objStreamReader Is Nothing Then
                objStreamReader.Close()
                objStreamReader = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Key and IV are ByRef, so the assignments below replace the caller's arrays, here the
    ''' instance fields; 24 bytes and 8 bytes match the TripleDES key length and block size.
    ''' </summary>
    Private Sub SetEncryptionPassword(ByRef encOptions As EncryptionPasswordsOptions, ByRef Key() As Byte, ByRef IV() As Byte)
        Dim strPassword As Byte() = Nothing
        Dim strSalt As Byte() = Nothing

        ' Set the real key (24 bytes) and IV (8 bytes) for each option here.
        If encOptions = EncryptionPasswordsOptions.Categories Then
            strPassword = New Byte(23) {}
            strSalt = New Byte(7) {}
        ElseIf encOptions = EncryptionPasswordsOptions.IDX Then
            strPassword = New Byte(23) {}
            strSalt = New Byte(7) {}
        ElseIf encOptions = EncryptionPasswordsOptions.Licence Then
            strPassword = New Byte(23) {}
            strSalt = New Byte(7) {}
        End If

        ' An enum value outside the three branches leaves both Nothing, which makes
        ' GetFusionCryptoObject fall back to the parameterless constructor.
        Key = strPassword
        IV = strSalt
    End Sub

    ''' <summary>
    ''' Like FusionEncrypt but with the default cipher and uppercase hex instead of Base64, for
    ''' example bytes 0x0A, 0xFF become "0AFF".
    ''' </summary>
    Public Function FusionEncryptRequestCode(ByRef prmsDecryptedData As String) As String

        Dim cryptoStreamReader As StreamReader
        Dim encryptedString As String = String.Empty
        Try
            objEncrtptDecrypt = GetFusionCryptoObject(Nothing, Nothing)

            If prmsDecryptedData <> Nothing Then
                encBytes = objEncrtptDecrypt.Encrypt(prmsDecryptedData)
                Return Bytes_To_String2(encBytes)
            End If

        Catch ex As Exception
            LogException(ex, CLASSNAME + ".FusionEncrypt")
            Return ""
        Finally
            cryptoStreamReader = Nothing
            objEncrtptDecrypt = Nothing

        End Try

    End Function

    ''' <summary>
    ''' Expects the hex text produced by FusionEncryptRequestCode; malformed hex throws inside the
    ''' Try and gives "".
    ''' </summary>
    Public Function FusionDecryptRequestCode(ByRef prmsEncryptedData As String) As String

        Dim cryptoStreamReader As StreamReader

        Try
            objEncrtptDecrypt = GetFusionCryptoObject(Nothing, Nothing)

            If prmsEncryptedData <> Nothing Then
                encBytes = String_To_Bytes2(prmsEncryptedData)
                Return objEncrtptDecrypt.Decrypt(encBytes)
            End If

        Catch ex As Exception

            LogException(ex, CLASSNAME + ".FusionDecrypt")
            Return ""
        Finally
            cryptoStreamReader = Nothing
            objEncrtptDecrypt = Nothing
        End Try

    End Function
    Private Function String_To_Bytes2(ByVal strInput As String) As Byte()

        ' The / operator yields a Double that is rounded to even on assignment: length 4 gives 2
        ' bytes, but length 3 gives 1.5, rounded to 2, and Substring(2, 2) then throws.
        Dim numBytes As Integer = (strInput.Length / 2)
        Dim bytes(numBytes - 1) As Byte

        For i As Integer = 0 To numBytes - 1
            ' Each pair of characters is parsed as base 16, for example "0AFF" gives 10 then 255.
            bytes(i) = Convert.ToByte(strInput.Substring(i * 2, 2), 16)
        Next

        Return bytes
    End Function

    Private Function Bytes_To_String2(ByVal bytes_Input() As Byte) As String

        ' Capacity is preset to two characters per byte, the exact output length.
        Dim sb As New StringBuilder(bytes_Input.Length * 2)

        Dim b As Byte
        For Each b In bytes_Input
            ' Always two uppercase digits per byte, so a leading zero is kept and String_To_Bytes2
            ' can split the text back into pairs.
            sb.Append(b.ToString("X02"))
        Next


        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Returns the byte count as a string and fills aBytes through ByRef; any exception is
    ''' swallowed and the result stays Nothing.
    ''' </summary>
    Public Function bu_HexStr2Bytes( _
                                ByRef Str_Renamed As String, _
                                ByRef aBytes() As Byte _
                            ) As String
        Dim i, nBytes As Integer

        Try
            ' Integer division drops an odd trailing character, so "0AF" gives 1 byte; empty input
            ' gives 0, an empty array and "0".
            nBytes = Len(Str_Renamed) \ 2
            ReDim aBytes(0 To nBytes - 1)
            For i = 0 To nBytes - 1
                ' Mid$ is 1-based, hence i * 2 + 1; a non-hex pair makes CByte throw, leaving
                ' aBytes only partly filled.
                aBytes(i) = CByte("&H" & Mid$(Str_Renamed, i * 2 + 1, 2))
            Next i
            bu_HexStr2Bytes = CStr(nBytes)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Maps each of the first nBytes bytes to the character with the same code, 0 to 255; an nBytes
    ''' larger than the array throws, is swallowed, and the result is Nothing.
    ''' </summary>
    Public Function bu_Bytes2String( _
                                ByRef aBytes() As Byte, _
                                ByRef nBytes As Integer _
                            ) As String

        Dim i As Integer
        Dim tmpStr As String

        tmpStr = ""
        Try
            For i = 0 To nBytes - 1
                tmpStr = tmpStr & ChrW(aBytes(i))
            Next i

            bu_Bytes2String = tmpStr
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Same output as Bytes_To_String2, for example 0x0A, 0xFF become "0AFF", but a Nothing array
    ''' throws to the caller because nothing here catches it.
    ''' </summary>
    Public Function Convert2Hex(ByVal byteArray As Byte()) As String

        Dim sb As New StringBuilder

        For i As Integer = 0 To byteArray.Length - 1

            sb.Append(byteArray(i).ToString("X2"))

        Next

        Return sb.ToString

    End Function

End Class
