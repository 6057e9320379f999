'***************************************************************************************
'Class Name		: ServerRequestManager
'Purpose		: This class asks the licence server of the network edition for a licence.
'                 Each question is an HTTP request to http://<server>:<LicenseServerPort>/
'                 LicenseServer.aspx; the server answers OK, or a 4-character error id whose
'                 message is looked up in the string resources and logged.
'***************************************************************************************
Public Class ServerRequestManager
    Const CLASSNAME As String = "ServerRequestManager"

    Private Const SERVER_OK As String = "OK"
    Private _ServerIPAddress As String
    Private _IsRemote As Boolean

    Public Function IsServerRunning(ByVal prmsServerIPAddress As String, ByVal prmbIsRemote As Boolean) As Boolean
        _ServerIPAddress = prmsServerIPAddress
        _IsRemote = prmbIsRemote
        Return SendRequest("IsServerRunning", "") = SERVER_OK
    End Function

    Public Function IsRaptivityEssentialAvailable() As Boolean
        Return SendRequest("IsRaptivityEssentialAvailable", "") = SERVER_OK
    End Function

    Public Function DeactivateRequestedPacks(ByVal prmsPackInfo As String) As String
        Return SendRequest("DeactivateRequestedPacks", prmsPackInfo)
    End Function

    Public Function CloseRaptivityInstance() As Boolean
        Return SendRequest("CloseRaptivityInstance", "") = SERVER_OK
    End Function

    '***************************************************************************************
    'Function Name		: SendRequest
    'Purpose			: This function sends one question to the licence server and gives its answer
    '***************************************************************************************
    Private Function SendRequest(ByVal prmsAction As String, ByVal prmsPackInfo As String) As String
        Dim lsUrl As String
        Dim lsAnswer As String
        Dim objResponse As System.Net.WebResponse = Nothing
        Dim objReader As System.IO.StreamReader
        Try
            lsUrl = "http://" & _ServerIPAddress & ":" & Utils.LicenseServerPort & "/LicenseServer.aspx?Action=" & prmsAction & _
                "&Client=" & Uri.EscapeDataString(Environment.MachineName) & "&Remote=" & _IsRemote & "&PackInfo=" & Uri.EscapeDataString(prmsPackInfo)
            objResponse = System.Net.WebRequest.Create(lsUrl).GetResponse()
            objReader = New System.IO.StreamReader(objResponse.GetResponseStream())
            lsAnswer = objReader.ReadToEnd().Trim()
            If lsAnswer <> SERVER_OK And lsAnswer.Length = 4 Then
                Utils.LogException(CLASSNAME & "." & prmsAction, Utils.GetString(lsAnswer), False)
            End If
            Return lsAnswer
        Catch ex As Exception
            Utils.LogException(CLASSNAME & "." & prmsAction & ", " & ex.Source, ex.Message, False)
            Return ""
        Finally
            If Not objResponse Is Nothing Then objResponse.Close()
        End Try
    End Function

End Class
