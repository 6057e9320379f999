' Stand-in for the Internet Explorer ActiveX control (AxSHDocVw.AxWebBrowser). There is no COM and
' no browser engine here: the control shows the address it was sent to and the title of the page
' found there, raises DocumentComplete as the real control does once a page is loaded, and hands
' out a document whose body carries the Scroll setting that the preview window writes.

Imports System.IO
Imports System.Text.RegularExpressions

Public Class DWebBrowserEvents2_DocumentCompleteEvent
    Public pDisp As Object
    Public uRL As Object

    Public Sub New(ByVal pDisp As Object, ByVal uRL As Object)
        Me.pDisp = pDisp
        Me.uRL = uRL
    End Sub
End Class

Public Delegate Sub DWebBrowserEvents2_DocumentCompleteEventHandler(ByVal sender As Object, ByVal e As DWebBrowserEvents2_DocumentCompleteEvent)

''' <summary>
''' The body of the loaded page: only the Scroll attribute ("yes", "no" or "auto").
''' </summary>
Public Class HTMLBody
    Public Property Scroll As String = "auto"
End Class

Public Class HTMLDocument
    Public Property title As String = ""
    Public Property body As New HTMLBody
End Class

Public Class AxWebBrowser
    Inherits System.Windows.Forms.Control
    Implements System.ComponentModel.ISupportInitialize

    Private _lblAddress As New System.Windows.Forms.Label
    Private _document As HTMLDocument
    Private _locationURL As String = ""

    Public Event DocumentComplete As DWebBrowserEvents2_DocumentCompleteEventHandler

    Public Sub New()
        _lblAddress.Dock = System.Windows.Forms.DockStyle.Fill
        _lblAddress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Controls.Add(_lblAddress)
        Me.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' The designer hands the saved ActiveX state in here; the stand-in has none to restore.
    ''' </summary>
    Public Property OcxState As System.Windows.Forms.AxHost.State

    Public ReadOnly Property LocationURL As String
        Get
            Return _locationURL
        End Get
    End Property

    Public ReadOnly Property Document As Object
        Get
            Return _document
        End Get
    End Property

    ''' <summary>
    ''' Loads the address: a local file's title is read from its title element; an empty address
    ''' clears the page. DocumentComplete follows, as with the real control.
    ''' </summary>
    Public Sub Navigate(ByVal URL As String)
        _locationURL = If(URL, "")
        _document = New HTMLDocument()
        If _locationURL <> "" AndAlso File.Exists(_locationURL) Then
            Dim objMatch As Match = Regex.Match(File.ReadAllText(_locationURL), "<title>(.*?)</title>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If objMatch.Success Then _document.title = objMatch.Groups(1).Value.Trim()
        End If
        _lblAddress.Text = If(_document.title <> "", _document.title & Environment.NewLine, "") & _locationURL
        RaiseEvent DocumentComplete(Me, New DWebBrowserEvents2_DocumentCompleteEvent(_document, _locationURL))
    End Sub

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub
End Class
