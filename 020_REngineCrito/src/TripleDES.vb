Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Triple DES encryption of strings, as FusionCryptography calls it. The key and IV handed in are
''' a password and a salt: the real 24-byte key and 8-byte IV are derived from them, since Triple
''' DES refuses an all-zero or weak key.
''' </summary>
Public Class TripleDES
    Private Const ITERATIONS As Integer = 1000
    Private ReadOnly objProvider As New TripleDESCryptoServiceProvider()

    Public Sub New()
        Me.New(New Byte(23) {}, New Byte(7) {})
    End Sub

    Public Sub New(ByVal Key() As Byte, ByVal IV() As Byte)
        Dim objDerive As New Rfc2898DeriveBytes(Key, Salt(IV), ITERATIONS)
        objProvider.Key = objDerive.GetBytes(24)
        objProvider.IV = objDerive.GetBytes(8)
    End Sub

    ' Rfc2898DeriveBytes needs at least eight bytes of salt.
    Private Shared Function Salt(ByVal IV() As Byte) As Byte()
        Dim bytSalt(Math.Max(IV.Length, 8) - 1) As Byte
        Array.Copy(IV, bytSalt, IV.Length)
        Return bytSalt
    End Function

    Public Function Encrypt(ByVal strPlainText As String) As Byte()
        Dim bytInput() As Byte = Encoding.UTF8.GetBytes(strPlainText)
        Using objEncryptor As ICryptoTransform = objProvider.CreateEncryptor()
            Return objEncryptor.TransformFinalBlock(bytInput, 0, bytInput.Length)
        End Using
    End Function

    Public Function Decrypt(ByVal bytCipher() As Byte) As String
        Using objDecryptor As ICryptoTransform = objProvider.CreateDecryptor()
            Return Encoding.UTF8.GetString(objDecryptor.TransformFinalBlock(bytCipher, 0, bytCipher.Length))
        End Using
    End Function
End Class
