Imports System.IO
Imports System.Net
Imports System.Xml

''' <summary>
''' The network edition's licence server settings, kept in the server settings file under the
''' common application data folder (SeverSettings.xml):
''' &lt;ServerSettings&gt;&lt;Server IPAddress="" MachineName="" IsRemote="False" /&gt;&lt;/ServerSettings&gt;.
''' frmServersSettings edits them; ApplicationController.worker_DoWork reads them at start-up.
''' </summary>
Public Class ServerSettings
    Private Const CLASSNAME As String = "ServerSettings"
    Private Const CONST_ROOT As String = "ServerSettings"
    Private Const CONST_NODENAME As String = "Server"

    Private _ServerXml As String = String.Empty
    Private _IPAddress As String = String.Empty
    Private _MachineName As String = String.Empty
    Private _IsRemote As Boolean = False

#Region "Properties"
    Public Property ServerXml() As String
        Get
            Return _ServerXml
        End Get
        Set(ByVal Value As String)
            _ServerXml = Value
        End Set
    End Property

    Public Property IPAddress() As String
        Get
            Return _IPAddress
        End Get
        Set(ByVal Value As String)
            _IPAddress = Value
        End Set
    End Property

    ''' <summary>
    ''' "NA" when the settings file names no machine.
    ''' </summary>
    Public Property MachineName() As String
        Get
            Return _MachineName
        End Get
        Set(ByVal Value As String)
            _MachineName = Value
        End Set
    End Property

    ''' <summary>
    ''' True when the server is reached from outside its domain.
    ''' </summary>
    Public Property IsRemote() As Boolean
        Get
            Return _IsRemote
        End Get
        Set(ByVal Value As Boolean)
            _IsRemote = Value
        End Set
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Reads the settings file. A missing file leaves the settings empty and returns False.
    ''' </summary>
    Public Function ParseServerXML() As Boolean
        Dim objXmlDoc As XmlDocument
        Dim objServerNode As XmlNode
        Try
            If Not File.Exists(_ServerXml) Then
                Return False
            End If
            objXmlDoc = New XmlDocument
            objXmlDoc.XmlResolver = Nothing
            objXmlDoc.Load(_ServerXml)
            objServerNode = objXmlDoc.DocumentElement.SelectSingleNode("//" & CONST_NODENAME)
            If objServerNode Is Nothing Then
                Return False
            End If
            _IPAddress = GetAttributeValue(objServerNode, "IPAddress")
            _MachineName = GetAttributeValue(objServerNode, "MachineName")
            _IsRemote = (GetAttributeValue(objServerNode, "IsRemote").ToLower = "true")
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".ParseServerXML")
            Return False
        Finally
            objXmlDoc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes the settings file, creating its folder when needed.
    ''' </summary>
    Public Function SaveServerXml() As Boolean
        Dim objXmlDoc As XmlDocument
        Dim objServerNode As XmlElement
        Try
            objXmlDoc = New XmlDocument
            objXmlDoc.AppendChild(objXmlDoc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
            objXmlDoc.AppendChild(objXmlDoc.CreateElement(CONST_ROOT))
            objServerNode = objXmlDoc.CreateElement(CONST_NODENAME)
            objServerNode.SetAttribute("IPAddress", _IPAddress)
            objServerNode.SetAttribute("MachineName", _MachineName)
            objServerNode.SetAttribute("IsRemote", _IsRemote.ToString())
            objXmlDoc.DocumentElement.AppendChild(objServerNode)
            Directory.CreateDirectory(Path.GetDirectoryName(_ServerXml))
            objXmlDoc.Save(_ServerXml)
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".SaveServerXml")
            Return False
        Finally
            objXmlDoc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' True for a dotted IPv4 address whose four parts are numbers from 0 to 255.
    ''' </summary>
    Public Function ValidateIPAddress(ByVal pstrIPAddress As String) As Boolean
        Dim arrParts() As String
        Dim intPart As Integer
        Try
            arrParts = pstrIPAddress.Trim().Split("."c)
            If arrParts.Length <> 4 Then
                Return False
            End If
            For Each strPart As String In arrParts
                If strPart.Length = 0 OrElse strPart.Length > 3 OrElse Not strPart.All(AddressOf Char.IsDigit) Then
                    Return False
                End If
                intPart = CInt(strPart)
                If intPart > 255 Then
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".ValidateIPAddress")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Resolves a machine name to its first IPv4 address; an empty string when it does not resolve.
    ''' </summary>
    Public Function GetIpAddressFromMachineName(ByVal pstrMachineName As String) As String
        Try
            For Each objAddress As IPAddress In Dns.GetHostAddresses(pstrMachineName.Trim())
                If objAddress.AddressFamily = Sockets.AddressFamily.InterNetwork Then
                    Return objAddress.ToString()
                End If
            Next
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".GetIpAddressFromMachineName")
        End Try
        Return String.Empty
    End Function

    Private Function GetAttributeValue(ByVal pobjNode As XmlNode, ByVal pstrName As String) As String
        If pobjNode.Attributes(pstrName) Is Nothing Then
            Return "NA"
        End If
        Return pobjNode.Attributes(pstrName).Value
    End Function
#End Region

End Class
