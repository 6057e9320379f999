'***************************************************************************************
'Class Name		: Encrypt
'Purpose		: This class encodes and decodes the request, response and registry codes.
'                 Each character is mixed with a key stream and written as two hex digits, so a
'                 code is always twice as long as the text it carries.
'***************************************************************************************
Public Class Encrypt
    Const CLASSNAME As String = "Encrypt"

    '******************Key phrases of the three kinds of code***************************
    Private Const REQUEST_PHRASE As String = "SuiteActivation.Request"
    Private Const RESPONSE_PHRASE As String = "SuiteActivation.Response"
    Private Const REGISTRY_PHRASE As String = "SuiteActivation.Registry"

    '***************************************************************************************
    'Function Name		: EncryptRequestCode
    'Purpose			: This function encodes the first prmiLength characters of a request code
    '***************************************************************************************
    Public Function EncryptRequestCode(ByVal prmsRequestCode As String, ByVal prmiLength As Integer) As String
        Return EncodeText(Microsoft.VisualBasic.Left(prmsRequestCode, prmiLength), REQUEST_PHRASE)
    End Function

    '***************************************************************************************
    'Function Name		: decryptRequestcode
    'Purpose			: This function decodes a request code into prmiLength characters
    '***************************************************************************************
    Public Function decryptRequestcode(ByVal prmsRequestCode As String, ByVal prmiLength As Integer) As String
        Return Microsoft.VisualBasic.Left(DecodeText(prmsRequestCode, REQUEST_PHRASE), prmiLength)
    End Function

    Public Function EncryptResponseCode(ByVal prmsResponseCode As String) As String
        Return EncodeText(prmsResponseCode, RESPONSE_PHRASE)
    End Function

    Public Function decryptResponseCode(ByVal prmsResponseCode As String) As String
        Return DecodeText(prmsResponseCode, RESPONSE_PHRASE)
    End Function

    Public Function EncryptRegistryCode(ByVal prmsRegistryCode As String) As String
        Return EncodeText(prmsRegistryCode, REGISTRY_PHRASE)
    End Function

    Public Function decryptRegistryCode(ByVal prmsRegistryCode As String) As String
        Return DecodeText(prmsRegistryCode, REGISTRY_PHRASE)
    End Function

    '***************************************************************************************
    'Function Name		: KeyByte
    'Purpose			: This function gives the key stream byte for a position of the code
    '***************************************************************************************
    Private Function KeyByte(ByVal prmsPhrase As String, ByVal prmiPosition As Integer) As Integer
        Return (AscW(prmsPhrase.Chars(prmiPosition Mod prmsPhrase.Length)) * 7 + prmiPosition * 13 + 41) And &HFF
    End Function

    Private Function EncodeText(ByVal prmsText As String, ByVal prmsPhrase As String) As String
        Dim lsbCode As New System.Text.StringBuilder
        Dim liIndex As Integer
        For liIndex = 0 To prmsText.Length - 1
            lsbCode.Append(((AscW(prmsText.Chars(liIndex)) And &HFF) Xor KeyByte(prmsPhrase, liIndex)).ToString("X2"))
        Next
        Return lsbCode.ToString()
    End Function

    ' A code that is not made of hex digit pairs throws, and the caller's check fails.
    Private Function DecodeText(ByVal prmsCode As String, ByVal prmsPhrase As String) As String
        Dim lsbText As New System.Text.StringBuilder
        Dim liIndex As Integer
        If prmsCode.Length Mod 2 <> 0 Then Throw New FormatException("The code has an odd length.")
        For liIndex = 0 To prmsCode.Length \ 2 - 1
            lsbText.Append(ChrW(Convert.ToInt32(prmsCode.Substring(liIndex * 2, 2), 16) Xor KeyByte(prmsPhrase, liIndex)))
        Next
        Return lsbText.ToString()
    End Function

End Class
