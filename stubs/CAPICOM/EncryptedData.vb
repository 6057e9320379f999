' Stand-in for CAPICOM.EncryptedData (the COM encryption object is not available outside Windows).
' A small working replacement written from its callers (018 FileManager, 013 register, 006 Utils
' through CreateObject("CAPICOM.EncryptedData")): Content is encrypted with a key derived from the
' secret (RC2), and the output carries the key length and salt so that Decrypt needs only the
' secret, whatever KeyLength is set to at that time.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text

Public Enum CAPICOM_ENCRYPTION_ALGORITHM
    CAPICOM_ENCRYPTION_ALGORITHM_RC2 = 0
End Enum

Public Enum CAPICOM_ENCRYPTION_KEY_LENGTH
    CAPICOM_ENCRYPTION_KEY_LENGTH_40_BITS = 1
    CAPICOM_ENCRYPTION_KEY_LENGTH_56_BITS = 2
End Enum

Public Enum CAPICOM_SECRET_TYPE
    CAPICOM_SECRET_PASSWORD = 0
End Enum

Public Enum CAPICOM_ENCODING_TYPE
    CAPICOM_ENCODE_BASE64 = 0
End Enum

''' <summary>The algorithm settings of an EncryptedData object.</summary>
Public Class Algorithm
    Public Property Name As CAPICOM_ENCRYPTION_ALGORITHM = CAPICOM_ENCRYPTION_ALGORITHM.CAPICOM_ENCRYPTION_ALGORITHM_RC2
    Public Property KeyLength As CAPICOM_ENCRYPTION_KEY_LENGTH = CAPICOM_ENCRYPTION_KEY_LENGTH.CAPICOM_ENCRYPTION_KEY_LENGTH_56_BITS
End Class

<ProgId("CAPICOM.EncryptedData")>
Public Class EncryptedData
    Private Const SALT_LENGTH As Integer = 8
    Private _secret As String = ""

    Public Property Content As String = ""
    Public ReadOnly Property Algorithm As New Algorithm()

    Public Sub SetSecret(ByVal newVal As String, Optional ByVal SecretType As CAPICOM_SECRET_TYPE = CAPICOM_SECRET_TYPE.CAPICOM_SECRET_PASSWORD)
        _secret = If(newVal, "")
    End Sub

    ''' <summary>Encrypts Content and returns it as Base64 text.</summary>
    Public Function Encrypt(Optional ByVal EncodingType As CAPICOM_ENCODING_TYPE = CAPICOM_ENCODING_TYPE.CAPICOM_ENCODE_BASE64) As String
        Dim bytSalt(SALT_LENGTH - 1) As Byte
        Using objRandom As RandomNumberGenerator = RandomNumberGenerator.Create()
            objRandom.GetBytes(bytSalt)
        End Using
        Dim objCipher As SymmetricAlgorithm = CreateCipher(Algorithm.KeyLength, bytSalt)
        Dim bytPlain As Byte() = Encoding.Unicode.GetBytes(If(Content, ""))
        Dim bytCipher As Byte() = objCipher.CreateEncryptor().TransformFinalBlock(bytPlain, 0, bytPlain.Length)
        Using objStream As New MemoryStream()
            objStream.WriteByte(CByte(Algorithm.KeyLength))
            objStream.Write(bytSalt, 0, bytSalt.Length)
            objStream.Write(bytCipher, 0, bytCipher.Length)
            Return Convert.ToBase64String(objStream.ToArray(), Base64FormattingOptions.InsertLineBreaks)
        End Using
    End Function

    ''' <summary>Decrypts what Encrypt gave and puts the text in Content. A wrong secret or damaged data throws.</summary>
    Public Sub Decrypt(ByVal EncryptedMessage As String)
        Dim bytData As Byte() = Convert.FromBase64String(EncryptedMessage)
        If bytData.Length < 1 + SALT_LENGTH Then Throw New CryptographicException("The data to decrypt is not valid.")
        Dim bytSalt(SALT_LENGTH - 1) As Byte
        Array.Copy(bytData, 1, bytSalt, 0, SALT_LENGTH)
        Dim objCipher As SymmetricAlgorithm = CreateCipher(CType(bytData(0), CAPICOM_ENCRYPTION_KEY_LENGTH), bytSalt)
        Dim bytPlain As Byte() = objCipher.CreateDecryptor().TransformFinalBlock(bytData, 1 + SALT_LENGTH, bytData.Length - 1 - SALT_LENGTH)
        Content = Encoding.Unicode.GetString(bytPlain)
    End Sub

    ' Builds the RC2 cipher of the key length, with key and IV derived from the secret and salt.
    Private Function CreateCipher(ByVal enmKeyLength As CAPICOM_ENCRYPTION_KEY_LENGTH, ByVal bytSalt As Byte()) As SymmetricAlgorithm
        Dim objCipher As RC2 = RC2.Create()
        Dim intBits As Integer = If(enmKeyLength = CAPICOM_ENCRYPTION_KEY_LENGTH.CAPICOM_ENCRYPTION_KEY_LENGTH_40_BITS, 40, 56)
        Using objDerive As New Rfc2898DeriveBytes(_secret, bytSalt, 1000)
            objCipher.KeySize = intBits
            objCipher.EffectiveKeySize = intBits
            objCipher.Key = objDerive.GetBytes(intBits \ 8)
            objCipher.IV = objDerive.GetBytes(objCipher.BlockSize \ 8)
        End Using
        Return objCipher
    End Function
End Class
