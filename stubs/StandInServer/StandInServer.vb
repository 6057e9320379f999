' Stand-in for the servers the program calls over HTTP: the online activation and deactivation
' page and the network edition's licence server (other servers get their pages here as well).
' A small HTTP server on 127.0.0.1 whose address comes from the program's settings
' (resources.xml: Online Activation Url, License Server Port); it writes each request it gets to
' its output ("request <path and query>"). The program's user registration, usage report and
' online check get their answers here too, and the start page its update ad (UpdateAd.xml beside
' the stand-in). As a licence server stand-in it always refuses: each licence or activation
' request is answered with a 4-character error id, whose message the activation part (018) looks
' up in its strings.
Imports System.Net
Imports System.Text
Imports REnginePathManager.REnginePathManager

Public Class StandInServer

    ''' <summary>The answer of the online activation and deactivation page.</summary>
    Public Const ACTIVATION_REFUSED As String = "1010"
    ''' <summary>The answer of the network edition's licence server.</summary>
    Public Const LICENCE_SERVER_REFUSED As String = "1020"
    ''' <summary>The answer of the user registration page.</summary>
    Public Const REGISTERED As String = "Inserted Successfully"

    Private _listener As New HttpListener

    ''' <summary>Reads the server addresses from the (encrypted) settings file of a run folder.</summary>
    Public Sub New(ByVal pstrSettingsPath As String)
        Dim objSettings As New INIFile(pstrSettingsPath)
        If Not objSettings.parseINIFile() Then Throw New IO.IOException("The settings cannot be read: " & pstrSettingsPath)
        AddPrefix(objSettings.OnlineActivationUrl)
        AddPrefix("http://127.0.0.1:" & objSettings.GetNodeValue("License Server Port") & "/")
    End Sub

    Private Sub AddPrefix(ByVal pstrUrl As String)
        Dim objUri As New Uri(pstrUrl)
        Dim strPrefix As String = objUri.Scheme & "://" & objUri.Authority & "/"
        If Not _listener.Prefixes.Contains(strPrefix) Then _listener.Prefixes.Add(strPrefix)
    End Sub

    Public ReadOnly Property Prefixes() As String
        Get
            Return String.Join(" ", _listener.Prefixes)
        End Get
    End Property

    Public Sub Start()
        _listener.Start()
        _listener.BeginGetContext(AddressOf OnRequest, Nothing)
    End Sub

    Public Sub [Stop]()
        _listener.Close()
    End Sub

    Private Sub OnRequest(ByVal objResult As IAsyncResult)
        Dim objContext As HttpListenerContext
        Dim strAnswer As String
        Dim bytAnswer As Byte()
        Try
            objContext = _listener.EndGetContext(objResult)
        Catch ex As Exception
            Exit Sub ' stopped
        End Try
        _listener.BeginGetContext(AddressOf OnRequest, Nothing)
        Console.WriteLine("request " & objContext.Request.Url.PathAndQuery)
        strAnswer = Answer(objContext.Request.Url.AbsolutePath)
        If strAnswer Is Nothing Then
            objContext.Response.StatusCode = 404
            strAnswer = "Not found"
        End If
        bytAnswer = Encoding.ASCII.GetBytes(strAnswer)
        objContext.Response.ContentType = "text/plain"
        objContext.Response.ContentLength64 = bytAnswer.Length
        objContext.Response.OutputStream.Write(bytAnswer, 0, bytAnswer.Length)
        objContext.Response.Close()
    End Sub

    ' The page for a path, or Nothing when there is none.
    Private Function Answer(ByVal pstrPath As String) As String
        Select Case pstrPath.ToLower()
            Case "/license/page1.aspx"
                Return ACTIVATION_REFUSED
            Case "/licenseserver.aspx"
                Return LICENCE_SERVER_REFUSED
            Case "/register.aspx"
                ' The user registration of the program (frmUserRegistration) takes this answer.
                Return REGISTERED
            Case "/location.aspx"
                ' The usage report of a save: any answer will do.
                Return "OK"
            Case "/updatead.xml"
                ' The start page's update ad (StartUp.UpdateAd), from the file beside the stand-in;
                ' any answer also tells the program that it is online (Utils.IsConnectionAvailable).
                Return IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UpdateAd.xml"))
            Case Else
                Return Nothing
        End Select
    End Function

End Class

Module Program
    ''' <summary>Runs the stand-in until the process is ended. The argument is the run folder's resources.xml.</summary>
    Public Function Main(ByVal args() As String) As Integer
        Dim objServer As New StandInServer(If(args.Length > 0, args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "resources.xml")))
        objServer.Start()
        Console.WriteLine("Stand-in server listening on " & objServer.Prefixes)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
        Return 0
    End Function
End Module
