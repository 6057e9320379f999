'*************************************************************************************** 
'Class Name		: Validate
'Purpose		: This class contains functions to validate the user credentials
'*************************************************************************************** 

Public Class Validate
    Const CLASSNAME As String = "Validate"

    ''' <summary>
    ''' The gs fields are filled from a decoded response code and the req fields from a decoded
    ''' request code. They stay set after a check so callers can read them. A check that fails
    ''' before parsing leaves values from an earlier call in place.
    ''' </summary>
    Public gsSerialKey As String
    Public gsRandomKey As String
    Public gsPacksKey As String
    Public gsUnusedCode As String
    Public gsPaidPackKey As String

    Public reqSerialKey As String
    Public reqRandomKey As String
    Public reqPacksKey As String
    Public reqUnusedCode As String
    ''' <summary>
    ''' gsVersionNo is filled from the request code, not from the response code.
    ''' </summary>
    Public gsVersionNo As String


    '***************************************************************************************
    'Function Name		: CheckValidRandomKey
    'Purpose			: This function validate the random key
    '***************************************************************************************

    Function CheckValidRandomKey(ByVal lsRequestCode As String) As Boolean
        CheckValidRandomKey = True
    End Function
    '***************************************************************************************
    'Function Name		: CheckValidPacksKey
    'Purpose			: This function validate the Packs key
    '***************************************************************************************
    Function CheckValidPacksKey(ByVal lsRequestCode As String) As Boolean
        CheckValidPacksKey = True
    End Function

    '***************************************************************************************
    'Function Name		: CheckValidRequestCodeFormat
    'Purpose			: This function check validity of Request code
    '***************************************************************************************
    Function CheckValidRequestCodeFormat(ByVal lsRequestCode As String) As Boolean

        Dim lbReturn As Boolean
        Dim lsDecreptedRequestCode As String
        Dim objEncrypt As Encrypt

        objEncrypt = New Encrypt


        Try

            ' Only encoded lengths of 96 and 192 are accepted. The decoder is then passed half
            ' that length, 48 or 96.
            If Not (Len(lsRequestCode) = 96 Or Len(lsRequestCode) = 192) Then
                Return False
            End If

            lsDecreptedRequestCode = objEncrypt.decryptRequestcode(lsRequestCode, lsRequestCode.Length / 2)

            If Not (Len(lsDecreptedRequestCode) = 48 Or Len(lsDecreptedRequestCode) = 96) Then
                Return False
            End If
            ' Decoded request layout, 1-based: characters 1–7 are the pack key, 8–15 the random
            ' key, 16–34 the serial key and 35–41 the unused code. Characters after 41, as in a
            ' 96-character code, are not read. "?" padding in the pack key becomes "0".
            reqPacksKey = Replace(Microsoft.VisualBasic.Left(lsDecreptedRequestCode, 7), "?", "0")
            reqRandomKey = Mid(lsDecreptedRequestCode, 8, 8)
            ' The version number is the first three characters of the random key, which are
            ' decoded characters 8–10.
            gsVersionNo = Mid(reqRandomKey, 1, 3)
            reqSerialKey = Mid(lsDecreptedRequestCode, 16, 19)
            reqUnusedCode = Mid(lsDecreptedRequestCode, 35, 7)

            ' The result is True only when both length checks pass and CheckValidRandomKey and
            ' CheckValidPacksKey both accept their fields.
            If Me.CheckValidRandomKey(reqRandomKey) Then
                If Me.CheckValidPacksKey(reqPacksKey) Then
                    lbReturn = True
                Else
                    lbReturn = False
                End If
            Else
                lbReturn = False
            End If

            If lbReturn = True Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' An exception is logged and the function returns False, the default Boolean value.
            Utils.LogException(CLASSNAME & ".CheckValidRequestCodeFormat, " & ex.Source, ex.Message)
        End Try
    End Function


    '***************************************************************************************
    'Function Name		: CheckValidResponseCodeFormat
    'Purpose			: This function check validity of Response code
    '***************************************************************************************
    Function CheckValidResponseCodeFormat(ByVal lsResponseCode As String) As Boolean

        Dim lbReturn As Boolean
        Dim lsDecreptedResponseCode As String
        Dim objEncrypt As Encrypt

        objEncrypt = New Encrypt

        Try

            'Handling the Response code Length and interpreting them
            If Not (Len(lsResponseCode) = 96) Then
                Return False
            End If



            ' Responses have only one accepted form: 96 encoded characters that decode to exactly
            ' 48.
            lsDecreptedResponseCode = objEncrypt.decryptResponseCode(lsResponseCode)


            If Not (Len(lsDecreptedResponseCode) = 48) Then
                Return False
            Else
                ' Decoded response layout, 1-based: 1–8 random key, 9–27 serial key, 28–34 pack
                ' key, 35–41 unused code, 42–48 paid pack key. The five fields cover all 48
                ' characters. Unlike the request, the random key comes first and the pack key
                ' follows the serial key.
                gsRandomKey = Microsoft.VisualBasic.Left(lsDecreptedResponseCode, 8)
                gsSerialKey = Mid(lsDecreptedResponseCode, 9, 19)
                gsPacksKey = Replace(Mid(lsDecreptedResponseCode, 28, 7), "?", "0")
                gsUnusedCode = Mid(lsDecreptedResponseCode, 35, 7)
                gsPaidPackKey = Microsoft.VisualBasic.Right(lsDecreptedResponseCode, 7)
            End If


            ' As with requests, the response is accepted only if the random key and the pack key
            ' both pass their checks.
            If Me.CheckValidRandomKey(gsRandomKey) Then
                If Me.CheckValidPacksKey(gsPacksKey) Then
                    lbReturn = True
                Else
                    lbReturn = False
                End If
            Else
                lbReturn = False
            End If

            If lbReturn = True Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' An exception is logged and the function returns False, the default Boolean value.
            Utils.LogException(CLASSNAME & ".CheckValidResponseCodeFormat, " & ex.Source, ex.Message)
        End Try
    End Function


End Class
